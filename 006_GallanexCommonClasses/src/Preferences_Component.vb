' Keeps a component's preferences as name/value rows in a DataSet loaded from an XML file in a
' shared folder, and builds per-entity layout folders under the workgroup supplemental path. The
' constructor may first run the preference upgrades. It then sets the shared folder, writes a file
' of defaults if none exists, loads it, and keys the table on PreferenceName. GetValue reads only
' the in-memory rows. SetValue changes them and rewrites the whole file when a value differs.
' Every file name comes from PreferenceFolderShared, so that folder must be set before the config
' file is touched.
Imports Gallanex.Common.Utilities
Imports Act.Framework
Imports System.IO

Public Class Preferences_Component
    ''' <summary>
    ''' The layout-folder properties take their own framework argument, which shadows this field.
    ''' </summary>
    Private HostFramework As ActFramework = Nothing
    Private TableName As String
    Private ComponentID As String
    ''' <summary>
    ''' Lookups find the table by this name, while keys are set on Tables(0). The two are the same
    ''' table only when the file holds that one table under this name, as CreateConfigXMlFile writes
    ''' it.
    ''' </summary>
    Private Const ConfigTableName As String = "ConfigDataSet"
    ''' <summary>
    ''' This stays Nothing when the constructor gets an empty folder. The getter adds a trailing
    ''' backslash to the stored value.
    ''' </summary>
    Private _PreferenceFolderShared As String

    Private _TemplateFolder As String = ""

    ''' <summary>
    ''' This is the only copy that reads and writes go through. The file is read again only in the
    ''' constructor, so changes another instance saves later are not seen.
    ''' </summary>
    Private oDataSetConfig As New DataSet

    ''' <summary>
    ''' This is the class's default property and takes two arguments. The path is the workgroup path
    ''' + "\Gallanex\Toolkit\_Pivot Layouts\" + the entity name in lowercase, e.g. "Contact" ends in
    ''' "\_Pivot Layouts\contact" with no trailing backslash. A missing folder is created on each
    ''' read.
    ''' </summary>
    Default Public ReadOnly Property PreferenceFolderSharedPivotLayouts(ByVal HostFramework As ActFramework, ByVal entityname As String) As String
        Get
            Dim sLayoutFolder As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString() + "\Gallanex\Toolkit\_Pivot Layouts\" + entityname.ToLower()
            If Not Directory.Exists(sLayoutFolder) Then Directory.CreateDirectory(sLayoutFolder)
            Return sLayoutFolder
        End Get
    End Property

    Public ReadOnly Property PreferenceFolderSharedChartLayouts(ByVal HostFramework As ActFramework, ByVal entityname As String) As String
        Get
            ' Unlike the pivot and grid folders, the entity name here is used as given, not
            ' lowercased.
            Dim sLayoutFolder As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString() + "\Gallanex\Toolkit\_Chart Layouts\" + entityname
            If Not Directory.Exists(sLayoutFolder) Then Directory.CreateDirectory(sLayoutFolder)
            Return sLayoutFolder
        End Get
    End Property


    ''' <summary>
    ''' This follows the same pattern as the pivot folder, under "_Grid Layouts", with the entity
    ''' name lowercased.
    ''' </summary>
    Public ReadOnly Property PreferenceFolderSharedGridExayouts(ByVal HostFramework As ActFramework, ByVal entityname As String) As String
        Get
            Dim sLayoutFolder As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString() + "\Gallanex\Toolkit\_Grid Layouts\" + entityname.ToLower()
            If Not Directory.Exists(sLayoutFolder) Then Directory.CreateDirectory(sLayoutFolder)
            Return sLayoutFolder
        End Get
    End Property

    ''' <summary>
    ''' An empty shared folder leaves the file names without a folder.
    ''' </summary>
    Public Sub New(ByVal HostFramework As ActFramework, ByVal sPreferenceFolderShared As String, ByVal sDatabaseName As String, ByVal sTableName As String, ByVal sComponentID As String)
        ' Any failure below, including a failed rebuild, is only logged. The instance is then left
        ' with an empty or partly loaded DataSet, so GetValue and SetValue will return Nothing.
        Try
            ' The upgrades run, in this order, only while the support folder under the preference
            ' path is missing.
            If Not Directory.Exists(GallanexEnumorators.GetPreferencePath + GallanexEnumorators.GallanexSupportFolder) Then
                UpgradePreferences.UpgradePreferencesV6toV7()
                UpgradePreferences.UpgradePreferencesToV12()
            End If

            Me.HostFramework = HostFramework
            TableName = sTableName
            ComponentID = sComponentID

            ' A Nothing argument compares equal to String.Empty in VB, so it is handled the same
            ' as an empty one, and the relative file name then resolves against the process's
            ' current directory.
            If sPreferenceFolderShared <> String.Empty Then

                PreferenceFolderShared = sPreferenceFolderShared
                If Not Directory.Exists(PreferenceFolderShared) Then Directory.CreateDirectory(PreferenceFolderShared)
            End If


            ' Writing the defaults first means the ReadXml below always has a file to open.
            If Not File.Exists(ConfigFilenameCurrentDatabase) Then CreateConfigXMlFile()

            Try
                ' Rows.Find in GetValue and SetValue needs a primary key. Without this key, every
                ' lookup would throw and be logged.
                oDataSetConfig.ReadXml(ConfigFilenameCurrentDatabase)
                oDataSetConfig.Tables(0).PrimaryKey = New DataColumn() _
       {oDataSetConfig.Tables(0).Columns("PreferenceName")}
            Catch ex As Exception
                ' A failed read is retried once after waiting for the file to be released. A file
                ' that still cannot be read is deleted and rebuilt from defaults, losing every
                ' stored value. If that also fails, the outer catch only logs.
                Dim i As Integer = 0
                ' The loop polls every 100 ms and gives up after 51 checks, about 5.1 seconds. It
                ' then reads whether or not the file was released.
                While Computer.FileInUse(ConfigFilenameCurrentDatabase)
                    Threading.Thread.Sleep(100)
                    i += 1
                    If i > 50 Then Exit While
                End While
                Try
                    ' Reset drops any tables a failed read left half-built, so the retry starts
                    ' from an empty DataSet.
                    oDataSetConfig.Reset()
                    oDataSetConfig.ReadXml(ConfigFilenameCurrentDatabase)
                    oDataSetConfig.Tables(0).PrimaryKey = New DataColumn() _
           {oDataSetConfig.Tables(0).Columns("PreferenceName")}
                Catch ex2 As Exception
                    File.Delete(ConfigFilenameCurrentDatabase)
                    CreateConfigXMlFile()
                    oDataSetConfig.Reset()
                    oDataSetConfig.ReadXml(ConfigFilenameCurrentDatabase)
                    oDataSetConfig.Tables(0).PrimaryKey = New DataColumn() _
           {oDataSetConfig.Tables(0).Columns("PreferenceName")}
                End Try
            End Try
        Catch ex As Exception
            LogError.Write(ex, "PreferencesDataSet:New")
        End Try

    End Sub

    ''' <summary>
    ''' This overwrites the config file with one table of eleven default rows. It does not touch
    ''' oDataSetConfig, so callers must reload afterwards, as the constructor does.
    ''' </summary>
    Public Sub CreateConfigXMlFile()
        Dim oDataset As New DataSet
        Dim ConfigTable As New DataTable(ConfigTableName)
        Dim idCol As DataColumn = ConfigTable.Columns.Add("id", Type.GetType("System.Int32"))
        ' An auto-increment column with the default seed and step numbers the default rows 0
        ' through 10.
        idCol.AutoIncrement = True
        ConfigTable.Columns.Add("PreferenceName", Type.GetType("System.String"))
        ConfigTable.Columns.Add("PreferenceValue", Type.GetType("System.String"))
        Dim PrimaryKeyColumns(0) As DataColumn
        PrimaryKeyColumns(0) = ConfigTable.Columns("PreferenceName")
        ' The key on PreferenceName here rejects a duplicate default name as it is added.
        ConfigTable.PrimaryKey = PrimaryKeyColumns

        ' Create ConfigTable Row
        Dim oConfigDataRow As DataRow = ConfigTable.NewRow
        oConfigDataRow("PreferenceName") = "MasterSwitch"
        oConfigDataRow("PreferenceValue") = "TRUE"
        ConfigTable.Rows.Add(oConfigDataRow)

        oConfigDataRow = ConfigTable.NewRow
        oConfigDataRow("PreferenceName") = "CurrentLayout"
        oConfigDataRow("PreferenceValue") = "BaseLayout.Layout"
        ConfigTable.Rows.Add(oConfigDataRow)

        oConfigDataRow = ConfigTable.NewRow
        oConfigDataRow("PreferenceName") = "Filter.CurrentDateField"
        oConfigDataRow("PreferenceValue") = "CREATE_DATE"
        ConfigTable.Rows.Add(oConfigDataRow)

        oConfigDataRow = ConfigTable.NewRow
        oConfigDataRow("PreferenceName") = "Filter.CurrentDateRange"
        oConfigDataRow("PreferenceValue") = "Current Month"
        ConfigTable.Rows.Add(oConfigDataRow)

        oConfigDataRow = ConfigTable.NewRow
        oConfigDataRow("PreferenceName") = "Filter.CurrentDateRangeStart"
        ' The current time goes into a string column, so the range start and end are stored as
        ' text of the moment the file was created.
        oConfigDataRow("PreferenceValue") = Now
        ConfigTable.Rows.Add(oConfigDataRow)

        oConfigDataRow = ConfigTable.NewRow
        oConfigDataRow("PreferenceName") = "Filter.CurrentDateRangeEnd"
        oConfigDataRow("PreferenceValue") = Now
        ConfigTable.Rows.Add(oConfigDataRow)

        oConfigDataRow = ConfigTable.NewRow
        oConfigDataRow("PreferenceName") = "Component.FilterBarLocation"
        oConfigDataRow("PreferenceValue") = "TOP"
        ConfigTable.Rows.Add(oConfigDataRow)

        oConfigDataRow = ConfigTable.NewRow
        oConfigDataRow("PreferenceName") = "Component.ShowHeader"
        oConfigDataRow("PreferenceValue") = "TRUE"
        ConfigTable.Rows.Add(oConfigDataRow)

        oConfigDataRow = ConfigTable.NewRow
        oConfigDataRow("PreferenceName") = "Component.ShowFooter"
        oConfigDataRow("PreferenceValue") = "FALSE"
        ConfigTable.Rows.Add(oConfigDataRow)

        oConfigDataRow = ConfigTable.NewRow
        oConfigDataRow("PreferenceName") = "Component.ShowBorder"
        oConfigDataRow("PreferenceValue") = "TRUE"
        ConfigTable.Rows.Add(oConfigDataRow)

        oConfigDataRow = ConfigTable.NewRow
        oConfigDataRow("PreferenceName") = "Chart.ShowBorder"
        oConfigDataRow("PreferenceValue") = "FALSE"
        ConfigTable.Rows.Add(oConfigDataRow)

        ' Add Config Table
        oDataset.Tables.Add(ConfigTable)
        ' Write Config Table
        oDataset.WriteXml(ConfigFilenameCurrentDatabase, XmlWriteMode.WriteSchema)
        oDataset.Tables.Remove(ConfigTable)
        oDataset.Dispose()
    End Sub

    ''' <summary>
    ''' The method returns "" when the name is missing or its value is DBNull, and the stored string
    ''' otherwise. It returns Nothing only after an exception, e.g. when the table failed to load,
    ''' so callers can tell "not set" from "failed". DebuggerStepThrough makes the debugger step
    ''' over it.
    ''' </summary>
    <DebuggerStepThrough()>
    Public Function GetValue(ByVal AttributeName As String) As String
        Try

            ' The name is trimmed before lookup. Find follows the table's CaseSensitive setting,
            ' which is false unless changed, so "masterswitch" finds "MasterSwitch".
            Dim tmpDR As DataRow = oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)

            If tmpDR Is Nothing Then
                Return String.Empty
            Else

                If tmpDR.Item("PreferenceValue") Is DBNull.Value Then
                    Return String.Empty
                Else
                    Return tmpDR.Item("PreferenceValue")
                End If
            End If

        Catch ex As Exception
            LogError.Write(ex, "PreferencesDataSet:GetValue")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' The method returns Value whenever no exception occurs, including when nothing changed and
    ''' nothing was written.
    ''' </summary>
    <DebuggerStepThrough()>
    Public Function SetValue(ByVal AttributeName As String, ByVal Value As String) As String
        Dim NeedSave As Boolean = False
        Try

            ' Lookup trims the name, and a new row stores it trimmed.
            Dim tmpDR As DataRow = oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)

            If tmpDR Is Nothing Then

                Dim oDataRow As DataRow = oDataSetConfig.Tables(ConfigTableName).NewRow
                oDataRow("PreferenceName") = AttributeName.Trim
                oDataRow("PreferenceValue") = Value
                oDataSetConfig.Tables(0).Rows.Add(oDataRow)
                NeedSave = True
            Else
                ' A DBNull value is replaced by any Value. Otherwise the row is changed, and the
                ' file rewritten, only when the text differs.
                If tmpDR("PreferenceValue") Is DBNull.Value OrElse Not tmpDR("PreferenceValue") = Value Then
                    tmpDR("PreferenceValue") = Value
                    NeedSave = True
                End If
            End If
            If NeedSave = True Then
                Dim i As Integer = 0
                ' This is the same wait as in the constructor, up to about 5.1 seconds, before
                ' writing anyway.
                While Computer.FileInUse(ConfigFilenameCurrentDatabase)
                    Threading.Thread.Sleep(100)
                    i += 1
                    If i > 50 Then Exit While
                End While
                ' The whole DataSet is saved here without the embedded schema, unlike the file
                ' that CreateConfigXMlFile writes.
                oDataSetConfig.WriteXml(ConfigFilenameCurrentDatabase)
            End If
            Return Value
        Catch ex As Exception
            ' After a failure once a value has changed, waits one second and retries the write
            ' once. Nothing is returned whether or not the retry succeeds, and the in-memory
            ' change is kept.
            LogError.Write(ex, "PreferencesDataSet:SetValue")
            If NeedSave Then
                Threading.Thread.Sleep(1000)
                Try
                    oDataSetConfig.WriteXml(ConfigFilenameCurrentDatabase)
                Catch ex1 As Exception
                    LogError.Write(ex1, "PreferencesDataSet:SetValue")
                    Return Nothing
                End Try
            End If
            Return Nothing
        End Try
    End Function


    ''' <summary>
    ''' The getter adds a missing trailing backslash by changing the stored field, e.g. "C:\Prefs"
    ''' becomes "C:\Prefs\". An empty value or Nothing is returned unchanged.
    ''' </summary>
    Public Property PreferenceFolderShared() As String
        Get
            If Not String.IsNullOrEmpty(_PreferenceFolderShared) AndAlso Not _PreferenceFolderShared.EndsWith("\") Then _PreferenceFolderShared = _PreferenceFolderShared + "\"
            Return _PreferenceFolderShared
        End Get
        Set(ByVal value As String)
            _PreferenceFolderShared = value
        End Set
    End Property

    Public ReadOnly Property ConfigFilenameCurrentDatabase() As String
        Get
            ' For example, a folder of "C:\Prefs\" gives "C:\Prefs\Component.v7.Config.xml".
            Return PreferenceFolderShared + "Component.v7.Config.xml"
        End Get
    End Property

    ''' <summary>
    ''' The chart, pivot and grid file names follow the same pattern, with each name attached
    ''' directly to the shared folder.
    ''' </summary>
    Public ReadOnly Property ChartConfigurationFilename() As String
        Get
            Return PreferenceFolderShared + "Component.ChartLayout.XML"
        End Get
    End Property

    Public ReadOnly Property PivotConfigurationFilename() As String
        Get
            Return PreferenceFolderShared + "Component.PivotLayout.XML"
        End Get
    End Property

    Public ReadOnly Property GridExConfigurationFilename() As String
        Get
            Return PreferenceFolderShared + "Component.GridExLayout.XML"
        End Get
    End Property
End Class
