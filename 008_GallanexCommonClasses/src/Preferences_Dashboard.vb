' Keeps a dashboard component's preferences as name/value rows in one XML file in a shared folder,
' and builds the paths of its chart, pivot, gauge and grid layout files. The constructor stores
' the table name and component id that those paths need. It then writes a default file through
' CreateConfigXMlFile when none exists and loads it into oDataSetConfig for GetValue and SetValue
' to share. Each layout folder sits under the host framework's workgroup path, is named after the
' lowercased table name and is created on first use; each file in it is named by the component id.
Imports Gallanex.Common.Utilities

Public Class Preferences_Dashboard

#Region "Declarations"
    ''' <summary>
    ''' The layout path properties read the workgroup path through this field, so they need a
    ''' framework to have been given at construction.
    ''' </summary>
    Private HostFramework As Act.Framework.ActFramework = Nothing
    ''' <summary>
    ''' Lowercased to name each layout folder.
    ''' </summary>
    Private TableName As String
    ''' <summary>
    ''' Names each layout file inside those folders, followed by a fixed extension.
    ''' </summary>
    Private ComponentID As String
    Private Const ConfigTableName As String = "ConfigDataSet"
    Private _PreferenceFolderShared As String
    Private _TemplateFolder As String = String.Empty
    ''' <summary>
    ''' The in-memory copy of the config file. It holds a table only after one of the constructor's
    ''' reads has succeeded.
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
            ' Adds the trailing backslash on read and stores it, so the config file name can
            ' append a bare name.
            If Not _PreferenceFolderShared.EndsWith("\") Then _PreferenceFolderShared += "\"
            Return _PreferenceFolderShared
        End Get
        Set(ByVal Value As String)
            _PreferenceFolderShared = Value
        End Set
    End Property

    ''' -------------------------------------------------------------------------
    ''' <summary>
    ''' This returns the filename for the master tables since the config file related to the
    ''' workgroup path fo the current database can be changed over and over
    ''' </summary>
    ''' -------------------------------------------------------------------------
    Public ReadOnly Property ConfigFilenameCurrentDatabase() As String
        Get
            ' Rebuilt from the folder on every call, so it follows any later change of
            ' PreferenceFolderShared.
            Return Me.PreferenceFolderShared & "Dashboard.v5.Config.xml"
        End Get
    End Property
    Public ReadOnly Property ChartConfigurationFilename() As String
        Get
            ' Layout folders end without a backslash, so one is added here. Table Contact and id 7
            ' give a path ending _Chart Layouts\contact\7.cht.
            Return Me.PreferenceFolderSharedChartLayouts & "\" & ComponentID & ".cht"
        End Get
    End Property
    Public ReadOnly Property PivotConfigurationFilename() As String
        Get
            ' Same pattern with the .piv extension. Reading it creates the pivot folder if it is
            ' missing.
            Return Me.PreferenceFolderSharedPivotLayouts & "\" & ComponentID & ".piv"
        End Get
    End Property
    Public ReadOnly Property GuageConfigurationFilename() As String
        Get
            Return Me.PreferenceFolderSharedGuageLayouts & "\" & ComponentID & ".gau"
        End Get
    End Property
    Public ReadOnly Property GridExConfigurationFilename() As String
        Get
            ' The grid layout file takes the .dtb extension.
            Return Me.PreferenceFolderSharedGridExayouts & "\" & ComponentID & ".dtb"
        End Get
    End Property
    Public ReadOnly Property PreferenceFolderSharedGuageLayouts() As String
        Get
            ' Built fresh on each read from the framework's workgroup path and the lowercased
            ' table name. The folder is created where missing, so any read leaves it on disk.
            Dim sPath As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\_Gauge Layouts\" & TableName.ToLower
            If Not IO.Directory.Exists(sPath) Then IO.Directory.CreateDirectory(sPath)
            Return sPath
        End Get
    End Property
    Public ReadOnly Property PreferenceFolderSharedPivotLayouts() As String
        Get
            Dim sPath As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\_Pivot Layouts\" & TableName.ToLower
            If Not IO.Directory.Exists(sPath) Then IO.Directory.CreateDirectory(sPath)
            Return sPath
        End Get
    End Property
    Public ReadOnly Property PreferenceFolderSharedChartLayouts() As String
        Get
            ' Same build as the gauge folder but under _Chart Layouts, with the table name
            ' lowercased here too.
            Dim sPath As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\_Chart Layouts\" & TableName.ToLower
            If Not IO.Directory.Exists(sPath) Then IO.Directory.CreateDirectory(sPath)
            Return sPath
        End Get
    End Property
    Public ReadOnly Property PreferenceFolderSharedGridExayouts() As String
        Get
            ' Same build again under _Grid Layouts. Like the others, it has no trailing backslash.
            Dim sPath As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\_Grid Layouts\" & TableName.ToLower
            If Not IO.Directory.Exists(sPath) Then IO.Directory.CreateDirectory(sPath)
            Return sPath
        End Get
    End Property

#End Region

#Region "Constructors"
    ''' -------------------------------------------------------------------------
    ''' <summary>
    ''' UI.Dashboard component preferences
    ''' </summary>
    ''' -------------------------------------------------------------------------
    Public Sub New(ByVal HostFramework As Act.Framework.ActFramework, ByVal sPreferenceFolderShared As String, ByVal sDatabaseName As String, ByVal sTableName As String, ByVal sComponentID As String)
        Try
            Me.HostFramework = HostFramework
            ' Stored before anything that can fail, so the layout properties work even if loading
            ' the config below fails.
            TableName = sTableName
            ComponentID = sComponentID
            'Set up defaults if necessary
            If (sPreferenceFolderShared <> String.Empty) Then
                ' Set through the property and then read back, which stores the trailing backslash
                ' before the config name is built.
                Me.PreferenceFolderShared = sPreferenceFolderShared
                If Not IO.Directory.Exists(Me.PreferenceFolderShared) Then IO.Directory.CreateDirectory(Me.PreferenceFolderShared)
            End If
            ' Only a missing file gets the defaults here; a file that cannot be read is handled
            ' below.
            If (IO.File.Exists(ConfigFilenameCurrentDatabase) = False) Then CreateConfigXMlFile()
            'Read the data in
            Try
                oDataSetConfig.ReadXml(ConfigFilenameCurrentDatabase)
                ' Rows.Find needs a key, and SetValue's rewrites carry no schema, so the key on
                ' PreferenceName is set after each read.
                oDataSetConfig.Tables(0).PrimaryKey = New DataColumn() {oDataSetConfig.Tables(0).Columns("PreferenceName")}
            Catch ex As Exception
                ' A failed read is not retried. The file is deleted and rebuilt from the defaults
                ' at once, losing all stored values, and a further failure goes to the outer
                ' handler.
                IO.File.Delete(ConfigFilenameCurrentDatabase)
                CreateConfigXMlFile()
                oDataSetConfig.Reset()
                oDataSetConfig.ReadXml(ConfigFilenameCurrentDatabase)
                oDataSetConfig.Tables(0).PrimaryKey = New DataColumn() {oDataSetConfig.Tables(0).Columns("PreferenceName")}
            End Try
        Catch oErr As Exception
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
        ' Builds the defaults in a separate data set, so the loaded copy is unchanged until the
        ' file is read again.
        Dim oDataSet As New DataSet
        Dim oColumn As DataColumn
        Dim oRow As DataRow

        Dim oDataTable As New DataTable(ConfigTableName)
        oColumn = oDataTable.Columns.Add("id", Type.GetType("System.Int32"))
        oColumn.AutoIncrement = True
        oDataTable.Columns.Add("PreferenceName", Type.GetType("System.String"))
        oDataTable.Columns.Add("PreferenceValue", Type.GetType("System.String"))
        ' Because of the key, a repeated default name would throw on Rows.Add.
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
        ' The value column is text, so Now is kept in its string form as of build time. Start and
        ' end get the same moment.
        oRow("PreferenceValue") = Now
        oDataTable.Rows.Add(oRow)
        oRow = oDataTable.NewRow
        oRow("PreferenceName") = "Filter.CurrentDateRangeEnd"
        oRow("PreferenceValue") = Now
        oDataTable.Rows.Add(oRow)
        oRow = oDataTable.NewRow
        oRow("PreferenceName") = "Dashboard.FilterBarLocation"
        oRow("PreferenceValue") = "TOP"
        oDataTable.Rows.Add(oRow)
        oRow = oDataTable.NewRow
        oRow("PreferenceName") = "Dashboard.ShowHeader"
        oRow("PreferenceValue") = "TRUE"
        oDataTable.Rows.Add(oRow)
        oRow = oDataTable.NewRow
        oRow("PreferenceName") = "Dashboard.ShowFooter"
        oRow("PreferenceValue") = "FALSE"
        oDataTable.Rows.Add(oRow)
        oRow = oDataTable.NewRow
        oRow("PreferenceName") = "Dashboard.ShowBorder"
        oRow("PreferenceValue") = "TRUE"
        oDataTable.Rows.Add(oRow)
        oRow = oDataTable.NewRow
        oRow("PreferenceName") = "Chart.ShowBorder"
        oRow("PreferenceValue") = "FALSE"
        oDataTable.Rows.Add(oRow)
        'Save
        oDataSet.Tables.Add(oDataTable)
        ' Written with its schema, so the first read restores column types and the key.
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
            ' Looks up the trimmed name against the key, so surrounding spaces in the name are
            ' ignored.
            oRowFind = oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)
            'Check if the value exists
            If oRowFind Is Nothing Then
                ' A missing name and a null value both return empty. Nothing signals an exception,
                ' such as no table after a failed load.
                Return String.Empty
            Else
                If oRowFind("PreferenceValue") Is DBNull.Value Then Return String.Empty
                Return oRowFind("PreferenceValue")
            End If
        Catch oErr As Exception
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
        Try
            'Check if the value exists
            Dim bDirty As Boolean = False
            Dim oRowFind As DataRow
            oRowFind = oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)
            'Check if the value exists
            If oRowFind Is Nothing Then
                Dim oRow As DataRow
                oRow = oDataSetConfig.Tables(ConfigTableName).NewRow
                oRow("PreferenceName") = AttributeName.Trim
                oRow("PreferenceValue") = Value
                oDataSetConfig.Tables(0).Rows.Add(oRow)
                bDirty = True
            Else
                ' An unchanged value causes no write and is returned as given. A new name or a
                ' changed value marks the copy dirty.
                If oRowFind("PreferenceValue") Is DBNull.Value OrElse Not oRowFind("PreferenceValue") = Value Then
                    oRowFind("PreferenceValue") = Value
                    bDirty = True
                End If
            End If
            If bDirty Then
                Dim iCounter As Integer = 0
                ' Waits up to 51 polls of 100 ms, about 5.1 s, while the file is reported in use,
                ' then writes regardless.
                While Computer.FileInUse(ConfigFilenameCurrentDatabase)
                    System.Threading.Thread.Sleep(100)
                    iCounter = iCounter + 1
                    If iCounter > 50 Then Exit While
                End While
                ' Rewrites the whole file without schema. Instances that loaded the same file
                ' earlier keep their older copies.
                oDataSetConfig.WriteXml(ConfigFilenameCurrentDatabase)
            End If
            Return Value
        Catch oErr As Exception
            ' After any failure this waits 5 s and retries the write once. The caller gets Nothing
            ' either way, since the failure may have come before the value was stored.
            LogError.Write(oErr, "PreferencesDataSet:SetValue")
            System.Threading.Thread.Sleep(5000)
            Try
                oDataSetConfig.WriteXml(ConfigFilenameCurrentDatabase)
            Catch oErr2 As Exception
                LogError.Write(oErr2, "PreferencesDataSet:SetValue")
                Return Nothing
            End Try
            Return Nothing
        End Try
    End Function
#End Region

End Class
