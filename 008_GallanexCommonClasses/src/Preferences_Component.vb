' Keeps a component's preferences as name/value rows in one XML file in a shared folder, and gives
' out the folders and file names for its layouts. The constructor fixes the folder, writes a
' default file through CreateConfigXMlFile when none exists, and loads that file into
' oDataSetConfig. GetValue and SetValue then share oDataSetConfig as the in-memory copy. GetValue
' only reads that copy; SetValue changes it and rewrites the whole file when a value actually
' changes. The indexed layout properties build folders under the host framework's workgroup path
' and create them on first use.
Imports Gallanex.Common.Utilities

Public Class Preferences_Component

    ''' ****************************************************************************************
    ''' <summary>
    ''' Preferences for Business logic components
    ''' </summary>
    ''' ****************************************************************************************

#Region "Declarations"
    ''' <summary>
    ''' Stored by the constructor, but the indexed layout properties read their own framework
    ''' argument, which hides this field inside them.
    ''' </summary>
    Private HostFramework As Act.Framework.ActFramework = Nothing
    Private TableName As String
    Private ComponentID As String
    ''' <summary>
    ''' Tables are looked up by this name in GetValue and SetValue. Each row is written as an
    ''' element with this name, so a file read back yields a table of the same name.
    ''' </summary>
    Private Const ConfigTableName As String = "ConfigDataSet"
    Private _PreferenceFolderShared As String
    Private _TemplateFolder As String = String.Empty
    ''' <summary>
    ''' The in-memory copy of the config file. It holds a usable table only after one of the
    ''' constructor's reads has succeeded.
    ''' </summary>
    Private oDataSetConfig As New DataSet

#End Region

#Region "Properties"
    ''' -------------------------------------------------------------------------
    ''' <summary>
    ''' The folder where preference files are stored (shared)
    ''' </summary>
    ''' -------------------------------------------------------------------------
    Public Property PreferenceFolderShared() As String
        Get
            ' Adds the trailing backslash on first read and stores it back into the field, so the
            ' file name properties can append a bare name. An empty or unset folder is left as it
            ' is, which makes those names relative to the process's current directory.
            If Not String.IsNullOrEmpty(_PreferenceFolderShared) AndAlso Not _PreferenceFolderShared.EndsWith("\") Then _PreferenceFolderShared += "\"
            Return _PreferenceFolderShared
        End Get
        Set(ByVal Value As String)
            _PreferenceFolderShared = Value
        End Set
    End Property

    ''' <summary>
    ''' Built from PreferenceFolderShared on every call, so changing the folder later also moves the
    ''' file that the next read or write uses.
    ''' </summary>
    Public ReadOnly Property ConfigFilenameCurrentDatabase() As String
        Get
            Return Me.PreferenceFolderShared & "Component.v5.Config.xml"
        End Get
    End Property
    ''' <summary>
    ''' These three only join a fixed file name onto the shared folder. Unlike the indexed
    ''' properties below, they need no framework and create no folder.
    ''' </summary>
    Public ReadOnly Property ChartConfigurationFilename() As String
        Get
            Return Me.PreferenceFolderShared & "Component.ChartLayout.XML"
        End Get
    End Property
    Public ReadOnly Property PivotConfigurationFilename() As String
        Get
            Return Me.PreferenceFolderShared & "Component.PivotLayout.XML"
        End Get
    End Property
    Public ReadOnly Property GridExConfigurationFilename() As String
        Get
            Return Me.PreferenceFolderShared & "Component.GridExLayout.XML"
        End Get
    End Property
    ''' -------------------------------------------------------------------------
    ''' <summary>
    ''' A set of read-only properties that return the refined pathname for specific layout storage
    ''' </summary>
    ''' -------------------------------------------------------------------------
    Default Public ReadOnly Property PreferenceFolderSharedPivotLayouts(ByVal HostFramework As Act.Framework.ActFramework, ByVal entityname As String) As String
        Get
            ' This is the default property, so callers index the instance with a framework and an
            ' entity name. The entity name is lowercased, so entity Contact gives a folder ending
            ' in _Pivot Layouts\contact, with no trailing backslash.
            Dim sPath As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\_Pivot Layouts\" & entityname.ToLower
            ' Creates the folder on any read where it is missing, so just asking for the path
            ' leaves a folder on disk.
            If Not IO.Directory.Exists(sPath) Then IO.Directory.CreateDirectory(sPath)
            Return sPath
        End Get
    End Property
    Public ReadOnly Property PreferenceFolderSharedChartLayouts(ByVal HostFramework As Act.Framework.ActFramework, ByVal entityname As String) As String
        Get
            ' The entity name is used as given here, while the pivot and grid paths lowercase it.
            Dim sPath As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\_Chart Layouts\" & entityname
            If Not IO.Directory.Exists(sPath) Then IO.Directory.CreateDirectory(sPath)
            Return sPath
        End Get
    End Property
    Public ReadOnly Property PreferenceFolderSharedGridExayouts(ByVal HostFramework As Act.Framework.ActFramework, ByVal entityname As String) As String
        Get
            ' Same build as the pivot path but under _Grid Layouts: lowercased and with no
            ' trailing backslash.
            Dim sPath As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\_Grid Layouts\" & entityname.ToLower
            If Not IO.Directory.Exists(sPath) Then IO.Directory.CreateDirectory(sPath)
            Return sPath
        End Get
    End Property

#End Region

#Region "Constructors"
    ''' -------------------------------------------------------------------------
    ''' <summary>
    ''' Business Logic Preference components
    ''' </summary>
    ''' -------------------------------------------------------------------------
    Public Sub New(ByVal HostFramework As Act.Framework.ActFramework, ByVal sPreferenceFolderShared As String, ByVal sDatabaseName As String, ByVal sTableName As String, ByVal sComponentID As String)
        Try
            Me.HostFramework = HostFramework
            TableName = sTableName
            ComponentID = sComponentID
            'Set up defaults if necessary
            If (sPreferenceFolderShared <> String.Empty) Then
                ' Setting through the property and then reading it back stores the folder with its
                ' trailing backslash before the config file name is built. With an empty argument,
                ' no folder is set or created.
                Me.PreferenceFolderShared = sPreferenceFolderShared
                If Not IO.Directory.Exists(Me.PreferenceFolderShared) Then IO.Directory.CreateDirectory(Me.PreferenceFolderShared)
            End If
            ' Only a missing file gets the defaults here. A file that exists but cannot be read is
            ' handled by the catch blocks below.
            If (IO.File.Exists(ConfigFilenameCurrentDatabase) = False) Then CreateConfigXMlFile()
            'Read the data in
            Try
                ' Tables(0) is taken as the config table, since both writers put only that one
                ' table in the file.
                oDataSetConfig.ReadXml(ConfigFilenameCurrentDatabase)
                ' Rows.Find in GetValue and SetValue needs a primary key. SetValue rewrites the
                ' file without its schema, so on reading it back every column is inferred as text
                ' and no key is restored; that is why the key on PreferenceName is set after every
                ' read.
                oDataSetConfig.Tables(0).PrimaryKey = New DataColumn() {oDataSetConfig.Tables(0).Columns("PreferenceName")}
            Catch ex As Exception
                ' A failed read is retried once after waiting for the file to be released. A
                ' file that still cannot be read is deleted and rebuilt from the defaults, so
                ' every stored setting is lost. If the rebuild or the last read also fails, the
                ' outer handler only logs it, and the instance has no usable table.
                Dim iCounter As Integer = 0
                ' Polls every 100 ms while Computer.FileInUse reports the file. The counter ends
                ' the loop on its 51st pass, capping the wait near 5.1 s, and the read is then
                ' tried regardless.
                While Computer.FileInUse(ConfigFilenameCurrentDatabase)
                    System.Threading.Thread.Sleep(100)
                    iCounter = iCounter + 1
                    If iCounter > 50 Then Exit While
                End While
                Try
                    ' Reset clears whatever tables and schema the failed read left behind, so the
                    ' second read starts from an empty data set.
                    oDataSetConfig.Reset()
                    oDataSetConfig.ReadXml(ConfigFilenameCurrentDatabase)
                    oDataSetConfig.Tables(0).PrimaryKey = New DataColumn() {oDataSetConfig.Tables(0).Columns("PreferenceName")}
                Catch ex2 As Exception
                    IO.File.Delete(ConfigFilenameCurrentDatabase)
                    CreateConfigXMlFile()
                    oDataSetConfig.Reset()
                    oDataSetConfig.ReadXml(ConfigFilenameCurrentDatabase)
                    oDataSetConfig.Tables(0).PrimaryKey = New DataColumn() {oDataSetConfig.Tables(0).Columns("PreferenceName")}
                End Try
            End Try
        Catch oErr As Exception
            ' A failure before any read, such as one creating the folder, also lands here, and
            ' then no file is loaded at all.
            LogError.Write(oErr, "PreferencesDataSet:New")
        End Try
    End Sub
#End Region

#Region "Methods"
    ''' -------------------------------------------------------------------------
    ''' <summary>
    ''' Creates the config file if it doesn't exist
    ''' </summary>
    ''' -------------------------------------------------------------------------
    Public Sub CreateConfigXMlFile()
        ' Builds the defaults in a separate data set, not in oDataSetConfig. Calling this on a
        ' live instance therefore rewrites the file but leaves the loaded values as they are until
        ' the file is read again.
        Dim oDataSet As New DataSet
        Dim oColumn As DataColumn
        Dim oRow As DataRow

        Dim oDataTable As New DataTable(ConfigTableName)
        ' The id column numbers rows from 0 as they are added, but all lookups go by
        ' PreferenceName, which is the key.
        oColumn = oDataTable.Columns.Add("id", Type.GetType("System.Int32"))
        oColumn.AutoIncrement = True
        oDataTable.Columns.Add("PreferenceName", Type.GetType("System.String"))
        oDataTable.Columns.Add("PreferenceValue", Type.GetType("System.String"))
        ' Because of the key, adding a repeated name throws on Rows.Add, so each default name must
        ' stay unique.
        oDataTable.PrimaryKey = New DataColumn() {oDataTable.Columns("PreferenceName")}
        'Default values
        oRow = oDataTable.NewRow
        oRow("PreferenceName") = "MasterSwitch"
        oRow("PreferenceValue") = "TRUE"
        oDataTable.Rows.Add(oRow)
        oRow = oDataTable.NewRow
        oRow("PreferenceName") = "CurrentLayout"
        oRow("PreferenceValue") = "BaseLayout.Layout"
        oDataTable.Rows.Add(oRow)
        oRow = oDataTable.NewRow
        oRow("PreferenceName") = "Filter.CurrentDateField"
        oRow("PreferenceValue") = "CREATE_DATE"
        oDataTable.Rows.Add(oRow)
        oRow = oDataTable.NewRow
        oRow("PreferenceName") = "Filter.CurrentDateRange"
        oRow("PreferenceValue") = "Current Month"
        oDataTable.Rows.Add(oRow)
        oRow = oDataTable.NewRow
        oRow("PreferenceName") = "Filter.CurrentDateRangeStart"
        ' The value column is text, so Now is stored in its string form as of when the file is
        ' built. Start and end hold the same moment.
        oRow("PreferenceValue") = Now
        oDataTable.Rows.Add(oRow)
        oRow = oDataTable.NewRow
        oRow("PreferenceName") = "Filter.CurrentDateRangeEnd"
        oRow("PreferenceValue") = Now
        oDataTable.Rows.Add(oRow)
        oRow = oDataTable.NewRow
        oRow("PreferenceName") = "Component.FilterBarLocation"
        oRow("PreferenceValue") = "TOP"
        oDataTable.Rows.Add(oRow)
        oRow = oDataTable.NewRow
        oRow("PreferenceName") = "Component.ShowHeader"
        oRow("PreferenceValue") = "TRUE"
        oDataTable.Rows.Add(oRow)
        oRow = oDataTable.NewRow
        oRow("PreferenceName") = "Component.ShowFooter"
        oRow("PreferenceValue") = "FALSE"
        oDataTable.Rows.Add(oRow)
        oRow = oDataTable.NewRow
        oRow("PreferenceName") = "Component.ShowBorder"
        oRow("PreferenceValue") = "TRUE"
        oDataTable.Rows.Add(oRow)
        oRow = oDataTable.NewRow
        oRow("PreferenceName") = "Chart.ShowBorder"
        oRow("PreferenceValue") = "FALSE"
        oDataTable.Rows.Add(oRow)
        'Save
        oDataSet.Tables.Add(oDataTable)
        ' WriteSchema stores column types and the key along with the data, so the first read after
        ' creation gets typed columns. Later writes from SetValue leave the schema out.
        oDataSet.WriteXml(ConfigFilenameCurrentDatabase, XmlWriteMode.WriteSchema)
        oDataSet.Tables.Remove(oDataTable)
        oDataSet.Dispose()
    End Sub

    ''' -------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieves a preference value without a specific datasource
    ''' </summary>
    ''' -------------------------------------------------------------------------
    Public Function GetValue(ByVal AttributeName As String) As String
        Try
            'Check if the value exists
            Dim oRowFind As DataRow
            ' Looks up the trimmed name against the key, so surrounding spaces are ignored:
            ' GetValue(" MasterSwitch ") finds the MasterSwitch row.
            oRowFind = oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)
            'Check if the value exists
            If oRowFind Is Nothing Then
                ' A missing name and a stored null both read as empty, so callers cannot tell
                ' either apart from a stored empty string.
                Return String.Empty
            Else
                If oRowFind("PreferenceValue") Is DBNull.Value Then Return String.Empty
                Return oRowFind("PreferenceValue")
            End If
        Catch oErr As Exception
            ' An exception gives Nothing rather than empty, for example when no table was loaded
            ' or the name is Nothing.
            LogError.Write(oErr, "PreferencesDataSet:GetValue")
            Return Nothing
        End Try
    End Function

    ''' -------------------------------------------------------------------------
    ''' <summary>
    ''' Sets a preference value
    ''' </summary>
    ''' -------------------------------------------------------------------------
    Public Function SetValue(ByVal AttributeName As String, ByVal Value As String) As String
        ' Declared outside the Try so the handler can tell whether the in-memory copy changed
        ' before the failure.
        Dim bDirty As Boolean = False
        Try
            'Check if the value exists
            Dim oRowFind As DataRow
            oRowFind = oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)
            'Check if the value exists
            If oRowFind Is Nothing Then
                Dim oRow As DataRow
                ' A new row is keyed by the trimmed name, so later lookups match it whatever
                ' spaces surround the name.
                oRow = oDataSetConfig.Tables(ConfigTableName).NewRow
                oRow("PreferenceName") = AttributeName.Trim
                oRow("PreferenceValue") = Value
                oDataSetConfig.Tables(0).Rows.Add(oRow)
                bDirty = True
            Else
                ' Writes only on a real change. If MasterSwitch already holds TRUE,
                ' SetValue("MasterSwitch", "TRUE") returns TRUE without touching the file.
                If oRowFind("PreferenceValue") Is DBNull.Value OrElse Not oRowFind("PreferenceValue") = Value Then
                    oRowFind("PreferenceValue") = Value
                    bDirty = True
                End If
            End If
            If bDirty Then
                Dim iCounter As Integer = 0
                ' Same wait as in the constructor: up to 51 polls of 100 ms, then the write goes
                ' ahead anyway.
                While Computer.FileInUse(ConfigFilenameCurrentDatabase)
                    System.Threading.Thread.Sleep(100)
                    iCounter = iCounter + 1
                    If iCounter > 50 Then Exit While
                End While
                ' Rewrites the whole data set without schema on each change. Other instances that
                ' loaded the same file earlier keep their own older copies.
                oDataSetConfig.WriteXml(ConfigFilenameCurrentDatabase)
            End If
            ' Returns the value it was given, whether or not anything was written.
            Return Value
        Catch oErr As Exception
            LogError.Write(oErr, "PreferencesDataSet:SetValue")
            ' After a failure once a value has changed, this waits 5 s and retries the write
            ' once. The caller gets Nothing whether or not the retry works.
            If bDirty Then
                System.Threading.Thread.Sleep(5000)
                Try
                    oDataSetConfig.WriteXml(ConfigFilenameCurrentDatabase)
                Catch oErr2 As Exception
                    LogError.Write(oErr2, "PreferencesDataSet:SetValue")
                    Return Nothing
                End Try
            End If
            Return Nothing
        End Try
    End Function
#End Region

End Class
