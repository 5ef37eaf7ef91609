' Keeps one view's preferences as name/value rows in a one-table DataSet, loaded from and saved to
' an XML config file, and hands out the paths of the view's other XML files and shared layout
' folders. The constructor sets the entity name, the shared flag and the personal folder before
' the database name, because the database setter and every file-name property build paths from
' them. It then migrates shared files, writes a default config when none exists and loads it.
' ImpactSharedPreferences chooses whether file names point into the shared folder or into the
' personal per-database folder. GetValue and SetValue then work on the loaded DataSet, and
' SetValue writes it back after each change.
Imports System.IO
Imports System.Threading
Imports Act.Framework
Imports Gallanex.Common.Utilities

Public Class Preferences_View
    ''' <summary>
    ''' Table name written by CreateConfigXMlFile and used by GetValue and SetValue to reach the
    ''' rows; config files already on disk carry this name, so lookups in them depend on it staying
    ''' the same.
    ''' </summary>
    Private Const ConfigTableName As String = "ConfigDataSet"
    ''' <summary>
    ''' When True, the config, query, filter and color-rule file names resolve into the shared
    ''' folder instead of the personal per-database folder.
    ''' </summary>
    Public Property ImpactSharedPreferences As Boolean = False

    Private _EntityName As String = ""
    Public Property EntityName() As String
        Get
            Return _EntityName
        End Get
        Set(ByVal Value As String)
            _EntityName = Value
        End Set
    End Property
    Private _PreferenceFolder As String
    Public Property PreferenceFolder() As String
        Get
            ' The getter stores the trailing backslash back into the field, so callers can append
            ' file names directly; for example "C:\Prefs" is returned, and kept, as "C:\Prefs\".
            If Not _PreferenceFolder.EndsWith("\") Then
                _PreferenceFolder = _PreferenceFolder + "\"
            End If
            Return _PreferenceFolder
        End Get
        Set(ByVal Value As String)
            _PreferenceFolder = Value
            ' Creating the folder is best effort: a failure is only logged and the value stays
            ' set, so later file access in that folder can still fail.
            Try
                If Not Computer.FolderExists(_PreferenceFolder) Then
                    Directory.CreateDirectory(_PreferenceFolder)
                End If
            Catch ex As Exception
                LogError.Write(ex, "set_PreferenceFolder")
            End Try
        End Set
    End Property
    Private _PreferenceFolderShared As String
    Public Property PreferenceFolderShared() As String
        Get
            ' Same trailing-backslash rule as PreferenceFolder, but this setter creates no folder;
            ' the constructor creates it.
            If Not _PreferenceFolderShared.EndsWith("\") Then
                _PreferenceFolderShared = _PreferenceFolderShared + "\"
            End If
            Return _PreferenceFolderShared
        End Get
        Set(ByVal Value As String)
            _PreferenceFolderShared = Value
        End Set
    End Property

    Private _CurrentDatabaseName As String
    Public Property CurrentDatabaseName() As String
        Get
            Return _CurrentDatabaseName
        End Get
        Set(ByVal Value As String)
            _CurrentDatabaseName = Value
            ' Relies on PreferenceFolder being set first; the per-database folder is created here
            ' so that later writes of its config, query, filter and color-rule files find it in
            ' place.
            If Not Directory.Exists(PreferenceFolder + "CurrentDatabase\" + CurrentDatabaseName + "\") Then
                Directory.CreateDirectory(PreferenceFolder + "CurrentDatabase\" + CurrentDatabaseName + "\")
            End If
        End Set
    End Property
    Public ReadOnly Property ColorRulesFileName() As String
        Get
            ' Shared mode uses one file per shared folder, which is already scoped per entity;
            ' personal mode prefixes the entity name, e.g. folder "C:\P\", database "Sales" and
            ' entity "Contact" give "C:\P\CurrentDatabase\Sales\Contact.ColorRules.xml".
            If ImpactSharedPreferences Then
                Return PreferenceFolderShared + "ColorRules.xml"
            Else
                Return PreferenceFolder + "CurrentDatabase\" + CurrentDatabaseName + "\" + EntityName + ".ColorRules.xml"
            End If
        End Get
    End Property
    ''' <summary>
    ''' Default parameterized property, so an instance can be indexed with a framework and an entity
    ''' name; the folder sits under the host's workgroup supplemental-files path, the entity name is
    ''' lower-cased so "Contact" and "contact" share one folder, and the folder is created on any
    ''' read that finds it missing.
    ''' </summary>
    Default Public ReadOnly Property PreferenceFolderSharedPivotLayouts(ByVal HostFramework As Act.Framework.ActFramework, entityname As String) As String
        Get
            Dim sFolder As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString + "\Gallanex\Toolkit\_Pivot Layouts\" + entityname.ToLower
            If Not Directory.Exists(sFolder) Then
                Directory.CreateDirectory(sFolder)
            End If
            Return sFolder
        End Get
    End Property
    ''' <summary>
    ''' Built the same way as the pivot-layout folder, with only the layout subfolder differing; the
    ''' two properties below follow the same pattern and also create their folder on read.
    ''' </summary>
    Public ReadOnly Property PreferenceFolderSharedChartLayouts(ByVal HostFramework As Act.Framework.ActFramework, entityname As String) As String
        Get
            Dim sFolder As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString + "\Gallanex\Toolkit\_Chart Layouts\" + entityname.ToLower
            If Not Directory.Exists(sFolder) Then
                Directory.CreateDirectory(sFolder)
            End If
            Return sFolder
        End Get
    End Property
    Public ReadOnly Property PreferenceFolderSharedGridExayouts(ByVal HostFramework As Act.Framework.ActFramework, entityname As String) As String
        Get
            Dim sFolder As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString + "\Gallanex\Toolkit\_Grid Layouts\" + entityname.ToLower
            If Not Directory.Exists(sFolder) Then
                Directory.CreateDirectory(sFolder)
            End If
            Return sFolder
        End Get
    End Property
    Public ReadOnly Property PreferenceFolderSharedGuageExayouts(ByVal HostFramework As Act.Framework.ActFramework, entityname As String) As String
        Get
            Dim sFolder As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString + "\Gallanex\Toolkit\_Gauge Layouts\" + entityname.ToLower
            If Not Directory.Exists(sFolder) Then
                Directory.CreateDirectory(sFolder)
            End If
            Return sFolder
        End Get
    End Property
    ''' <summary>
    ''' Same shared/personal split as ColorRulesFileName, applied to the queries file.
    ''' </summary>
    Public ReadOnly Property QueriesFileName() As String
        Get
            If ImpactSharedPreferences Then
                Return PreferenceFolderShared + "Queries.xml"
            Else
                Return PreferenceFolder + "CurrentDatabase\" + CurrentDatabaseName + "\" + EntityName + ".Queries.xml"
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same shared/personal split, applied to the filters file.
    ''' </summary>
    Public ReadOnly Property FilterFileName() As String
        Get
            If ImpactSharedPreferences Then
                Return PreferenceFolderShared + "Filters.xml"
            Else
                Return PreferenceFolder + "CurrentDatabase\" + CurrentDatabaseName + "\" + EntityName + ".Filters.xml"
            End If
        End Get
    End Property

    Public ReadOnly Property ConfigFilenameCurrentDatabase() As String
        Get
            If ImpactSharedPreferences Then
                ' "Config.xml" is the name the first-time copy gives the entity's file; a
                ' ".Config.xml" that earlier versions wrote is kept in use.
                If File.Exists(PreferenceFolderShared + ".Config.xml") Then Return PreferenceFolderShared + ".Config.xml"
                Return PreferenceFolderShared + "Config.xml"
            Else
                ' Personal path; in shared mode SetValue also mirrors every saved change here, so
                ' this file then holds a copy of the shared config.
                Return PreferenceFolder + "CurrentDatabase\" + CurrentDatabaseName + "\" + EntityName + ".Config.xml"
            End If
        End Get
    End Property

    Private _TemplateFolder As String = ""

    ''' <summary>
    ''' Loaded once by the constructor and changed in memory by SetValue; Rows.Find in GetValue and
    ''' SetValue needs the PreferenceName primary key that is set at load.
    ''' </summary>
    Private oDataSetConfig As New DataSet
    Public Sub New(ByVal sPreferenceFolder As String, ByVal sPreferenceFolderShared As String, ByVal sDatabaseName As String, ByVal sEntityName As String, ImpactSharedPreferences As Boolean, ByVal UniqueFolderName As String)
        Try
            ' The upgrade routines run only while the versioned folder under My Documents is
            ' absent.
            If Not Directory.Exists(System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) + "\Gallanex Impact V11\") Then
                UpgradePreferences.UpgradePreferencesV6toV7()
                UpgradePreferences.UpgradePreferencesV7orV8toV9toV10toV11()
            End If
            ' The entity name and shared flag are set first because PreferenceFolderShared and
            ' ConfigFilenameCurrentDatabase build on them.
            EntityName = sEntityName
            Me.ImpactSharedPreferences = ImpactSharedPreferences
            PreferenceFolder = sPreferenceFolder
            ' Shared paths are set only when a shared root is given; the folder is the root plus a
            ' fixed toolkit subpath, the entity name and the unique folder name.
            If sPreferenceFolderShared <> String.Empty Then
                PreferenceFolderShared = sPreferenceFolderShared + "\Gallanex\Toolkit\" + EntityName + "\" + UniqueFolderName
                ' Files are migrated only on first creation of the per-entity folder, copied from
                ' the older folder that had no entity level.
                If Not Directory.Exists(PreferenceFolderShared) Then
                    Directory.CreateDirectory(PreferenceFolderShared)
                    Try
                        Dim OldSharedFolder = sPreferenceFolderShared + "\Gallanex\Toolkit\" + UniqueFolderName
                        If Directory.Exists(OldSharedFolder) Then
                            Dim x As FileInfo() = New System.IO.DirectoryInfo(OldSharedFolder).GetFiles(EntityName + ".*")
                            For Each f As FileInfo In x
                                ' The entity prefix is cut off, so "Contact.Config.xml" in the old
                                ' folder becomes "Config.xml" in the new one.
                                Dim suffix As String = f.Name.Substring((EntityName + ".").Length)
                                ' Overwrite is False, so a name clash throws, and the empty
                                ' handler below ends the migration without undoing copies already
                                ' made.
                                f.CopyTo(PreferenceFolderShared + suffix, False)
                            Next
                        End If
                    Catch ex As Exception
                        'Skip out if error
                    End Try
                End If
            End If

            ' Set after PreferenceFolder so its setter can create the per-database folder; from
            ' here on ConfigFilenameCurrentDatabase is complete.
            CurrentDatabaseName = sDatabaseName
            Me.ImpactSharedPreferences = ImpactSharedPreferences
            ' A missing config file is replaced by the defaults before loading.
            If Not File.Exists(ConfigFilenameCurrentDatabase) Then
                CreateConfigXMlFile()
            End If
            Try
                oDataSetConfig.ReadXml(ConfigFilenameCurrentDatabase)
                ' PreferenceName becomes the primary key so lookups can use Rows.Find; a file
                ' holding duplicate names fails here and falls into the rebuild below.
                oDataSetConfig.Tables(0).PrimaryKey = New DataColumn() {oDataSetConfig.Tables(0).Columns("PreferenceName")}
            Catch ex As Exception
                ' Any load failure, such as a corrupt file, discards the file and every preference
                ' stored in it: the defaults are rewritten, Reset clears whatever the failed read
                ' left in the DataSet, and the fresh file is read.
                File.Delete(ConfigFilenameCurrentDatabase)
                CreateConfigXMlFile()
                oDataSetConfig.Reset()
                oDataSetConfig.ReadXml(ConfigFilenameCurrentDatabase)
                oDataSetConfig.Tables(0).PrimaryKey = New DataColumn() {oDataSetConfig.Tables(0).Columns("PreferenceName")}
            End Try

        Catch ex As Exception
            ' Failures in the rebuild or elsewhere are only logged, leaving the instance with
            ' whatever was loaded, possibly nothing.
            LogError.Write(ex, "PreferencesDataSet:New")
        End Try
    End Sub
    Public Sub CreateConfigXMlFile()
        ' Writes a fresh default config to ConfigFilenameCurrentDatabase, so the target depends on
        ' the entity, database and shared flag at call time; the loaded DataSet is not touched.
        Dim oDataSet1 As New DataSet
        Dim oDataTable1 As New DataTable(ConfigTableName)
        Dim oColumn1 As DataColumn = oDataTable1.Columns.Add("id", System.Type.GetType("System.Int32"))
        ' The id column only numbers rows; lookups go by PreferenceName.
        oColumn1.AutoIncrement = True
        oDataTable1.Columns.Add("PreferenceName", System.Type.GetType("System.String"))
        oDataTable1.Columns.Add("PreferenceValue", System.Type.GetType("System.String"))

        Dim UniqueCol(0) As DataColumn
        UniqueCol(0) = oDataTable1.Columns("PreferenceName")
        oDataTable1.PrimaryKey = UniqueCol
        Dim oDataRow1 As DataRow

        oDataRow1 = oDataTable1.NewRow
        oDataRow1("PreferenceName") = "MasterSwitch"
        oDataRow1("PreferenceValue") = "TRUE"
        oDataTable1.Rows.Add(oDataRow1)
        oDataRow1 = oDataTable1.NewRow
        oDataRow1("PreferenceName") = "Toolbar.Visible"
        oDataRow1("PreferenceValue") = "TRUE"
        oDataTable1.Rows.Add(oDataRow1)
        oDataRow1 = oDataTable1.NewRow
        oDataRow1("PreferenceName") = "Show.Completed"
        oDataRow1("PreferenceValue") = "FALSE"
        oDataTable1.Rows.Add(oDataRow1)
        oDataRow1 = oDataTable1.NewRow
        oDataRow1("PreferenceName") = "Show.Private"
        oDataRow1("PreferenceValue") = "FALSE"
        oDataTable1.Rows.Add(oDataRow1)
        oDataRow1 = oDataTable1.NewRow
        oDataRow1("PreferenceName") = "Show.OneRowPerRecord"
        oDataRow1("PreferenceValue") = "FALSE"
        oDataTable1.Rows.Add(oDataRow1)
        oDataRow1 = oDataTable1.NewRow
        oDataRow1("PreferenceName") = "Panels.All.Visible"
        oDataRow1("PreferenceValue") = "TRUE"
        oDataTable1.Rows.Add(oDataRow1)
        oDataRow1 = oDataTable1.NewRow
        oDataRow1("PreferenceName") = "Panels.Top.Visible"
        oDataRow1("PreferenceValue") = "TRUE"
        oDataTable1.Rows.Add(oDataRow1)
        oDataRow1 = oDataTable1.NewRow
        oDataRow1("PreferenceName") = "Panels.Bottom.Visible"
        oDataRow1("PreferenceValue") = "TRUE"
        oDataTable1.Rows.Add(oDataRow1)
        oDataRow1 = oDataTable1.NewRow
        oDataRow1("PreferenceName") = "Panels.Left.Visible"
        oDataRow1("PreferenceValue") = "TRUE"
        oDataTable1.Rows.Add(oDataRow1)
        oDataRow1 = oDataTable1.NewRow
        oDataRow1("PreferenceName") = "Panels.Right.Visible"
        oDataRow1("PreferenceValue") = "TRUE"
        oDataTable1.Rows.Add(oDataRow1)
        oDataRow1 = oDataTable1.NewRow
        oDataRow1("PreferenceName") = "CurrentLayout"
        oDataRow1("PreferenceValue") = "BaseLayout.Layout"
        oDataTable1.Rows.Add(oDataRow1)
        oDataRow1 = oDataTable1.NewRow
        oDataRow1("PreferenceName") = "Filter.CurrentDateField"
        oDataRow1("PreferenceValue") = "CREATEDATE"
        oDataTable1.Rows.Add(oDataRow1)
        oDataRow1 = oDataTable1.NewRow
        oDataRow1("PreferenceName") = "Filter.CurrentDateRange"
        oDataRow1("PreferenceValue") = "0"
        oDataTable1.Rows.Add(oDataRow1)
        oDataRow1 = oDataTable1.NewRow
        oDataRow1("PreferenceName") = "Filter.CurrentDateRangeStart"
        ' The value column holds strings, so the current date and time are stored in their string
        ' form.
        oDataRow1("PreferenceValue") = Now
        oDataTable1.Rows.Add(oDataRow1)
        oDataRow1 = oDataTable1.NewRow
        oDataRow1("PreferenceName") = "Filter.CurrentDateRangeEnd"
        oDataRow1("PreferenceValue") = Now
        oDataTable1.Rows.Add(oDataRow1)
        oDataRow1 = oDataTable1.NewRow
        oDataRow1("PreferenceName") = "Panels.Filter.AutoHide"
        oDataRow1("PreferenceValue") = "FALSE"
        oDataTable1.Rows.Add(oDataRow1)
        oDataRow1 = oDataTable1.NewRow
        oDataRow1("PreferenceName") = "Panels.Filter.Locked"
        oDataRow1("PreferenceValue") = "FALSE"
        oDataTable1.Rows.Add(oDataRow1)
        oDataRow1 = oDataTable1.NewRow
        oDataRow1("PreferenceName") = "Panels.Chart.Caption"
        oDataRow1("PreferenceValue") = "FALSE"
        oDataTable1.Rows.Add(oDataRow1)
        oDataRow1 = oDataTable1.NewRow
        oDataRow1("PreferenceName") = "Panels.Pivot.Caption"
        oDataRow1("PreferenceValue") = "FALSE"
        oDataTable1.Rows.Add(oDataRow1)

        oDataSet1.Tables.Add(oDataTable1)
        ' WriteSchema embeds the column types, key and table name, so ReadXml in the constructor
        ' restores the same table shape.
        oDataSet1.WriteXml(ConfigFilenameCurrentDatabase, XmlWriteMode.WriteSchema)
        oDataSet1.Tables.Remove(oDataTable1)
        oDataSet1.Dispose()
    End Sub
    ''' <summary>
    ''' Lookup is by trimmed name, so " Toolbar.Visible " finds "Toolbar.Visible"; a missing row or
    ''' a null value gives an empty string, while an exception, such as a table that never loaded,
    ''' is logged and gives Nothing, so callers must handle both results.
    ''' </summary>
    <DebuggerStepThrough()>
    Public Function GetValue(ByVal AttributeName As String) As String
        Try
            'Open DataSet and search for attribute

            Dim oDataRow As DataRow = oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim())
            If oDataRow Is Nothing Then
                Return String.Empty
            Else
                If oDataRow.Item("PreferenceValue") Is DBNull.Value Then
                    Return String.Empty
                Else
                    Return oDataRow.Item("PreferenceValue")
                End If

            End If
        Catch ex As Exception
            LogError.Write(ex, "PreferencesDataSet:GetValue")
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Adds or updates one preference by trimmed name and saves only when something changed;
    ''' returns Value on success and Nothing after any exception, even when the retried save
    ''' succeeds.
    ''' </summary>
    <DebuggerStepThrough()>
    Public Function SetValue(ByVal AttributeName As String, ByVal Value As String) As String
        Try
            Dim SaveFile As Boolean = False
            Dim oDataRow As DataRow = oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim())
            If oDataRow Is Nothing Then
                Dim oDataRow2 As DataRow = oDataSetConfig.Tables(ConfigTableName).NewRow()
                oDataRow2.Item("PreferenceName") = AttributeName.Trim()
                oDataRow2.Item("PreferenceValue") = Value
                oDataSetConfig.Tables(0).Rows.Add(oDataRow2)
                SaveFile = True
            Else
                ' A null stored value always counts as a change; otherwise the file is written
                ' only when the text differs.
                If oDataRow.Item("PreferenceValue") Is DBNull.Value OrElse Not (oDataRow.Item("PreferenceValue") = Value) Then
                    oDataRow.Item("PreferenceValue") = Value
                    SaveFile = True
                End If
            End If

            If SaveFile Then
                ' Polls up to 51 times, 100 ms apart (about 5.1 s), while the file is reported in
                ' use, then writes regardless.
                Dim intCounter As Integer = 0
                While Computer.FileInUse(ConfigFilenameCurrentDatabase)
                    Thread.Sleep(100)
                    intCounter += 1
                    If intCounter > 50 Then
                        Exit While
                    End If
                End While

                oDataSetConfig.WriteXml(ConfigFilenameCurrentDatabase)
                ' The active config file is saved first; in shared mode the same data is then
                ' mirrored to the personal per-database file.
                If Not ConfigFilenameCurrentDatabase = PreferenceFolder + "CurrentDatabase\" + CurrentDatabaseName + "\" + EntityName + ".Config.xml" Then
                    oDataSetConfig.WriteXml(PreferenceFolder + "CurrentDatabase\" + CurrentDatabaseName + "\" + EntityName + ".Config.xml")
                End If

            End If
            Return Value

        Catch ex As Exception
            ' After a failure it waits 5 s and makes one more attempt at the active file only; the
            ' personal mirror is not retried.
            Thread.Sleep(5000)
            Try
                oDataSetConfig.WriteXml(ConfigFilenameCurrentDatabase)
            Catch exx As Exception
                LogError.Write(exx, "PreferencesDataSet:SetValue")
                Return Nothing
            End Try
            Return Nothing
        End Try

    End Function


End Class
