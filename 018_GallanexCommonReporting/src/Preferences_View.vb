' Holds per-entity view preferences as name/value rows in an XML config file. File paths for color
' rules and queries are chosen between a private per-database folder and a shared folder. The
' constructor sets the entity, the shared flag and the folders in that order, because the path
' properties read them. It then creates the config file with default rows when missing or
' unreadable, and loads it keyed on PreferenceName. GetValue reads from memory only. SetValue
' updates memory and rewrites the file only when a value actually changes, first waiting a short
' while if the file is in use.
Imports DevExpress.XtraEditors
Imports Gallanex.Common.Classes
Imports System.IO
Imports System.ComponentModel.Design.Serialization

Public Class Preferences_View

    ''' <summary>
    ''' Table name shared by CreateConfigXMlFile, GetValue and SetValue.
    ''' </summary>
    Private Const ConfigTableName As String = "ConfigDataSet"
    Private _EntityName As String = ""
    Private _PreferenceFolder As String
    Private _PreferenceFolderShared As String

    Private _CurrentDatabaseName As String
    ''' <summary>
    ''' Selects the shared folder in the file-name properties. It is held only in memory and never
    ''' stored in the config file.
    ''' </summary>
    Private _SharedPreferences As Boolean = False
    Private _TemplateFolder As String = ""

    Private oDataSetConfig As New System.Data.DataSet


    Public Property SharedPreferences() As Boolean
        Get
            Return _SharedPreferences
        End Get
        Set(ByVal lSharedPreferences As Boolean)
            _SharedPreferences = lSharedPreferences
        End Set
    End Property
    Public Property EntityName() As String
        Get
            Return _EntityName
        End Get
        Set(ByVal sEntityName As String)
            _EntityName = sEntityName
        End Set
    End Property
    Public Property PreferenceFolder() As String
        Get
            ' Reading normalises the stored path to end with a backslash, changing the field
            ' itself. The getter throws if the folder was never set.
            If Not _PreferenceFolder.EndsWith("\") Then _PreferenceFolder &= "\"
            Return _PreferenceFolder
        End Get
        Set(ByVal sPreferenceFolder As String)
            _PreferenceFolder = sPreferenceFolder
            Try
                ' Folder creation errors are logged rather than thrown, so the object can hold a
                ' folder that does not exist on disk.
                If Not Global.Gallanex.Common.Utilities.Computer.FolderExists(_PreferenceFolder) Then
                    System.IO.Directory.CreateDirectory(_PreferenceFolder)
                End If
            Catch ex As Exception
                Global.Gallanex.Common.Utilities.LogError.Write(ex, "set_PreferenceFolder")
            End Try

        End Set
    End Property
    Public Property PreferenceFolderShared() As String
        Get
            ' Throws when the shared folder was never set, which is what the constructor leaves
            ' when it receives an empty shared folder.
            If Not _PreferenceFolderShared.EndsWith("\") Then _PreferenceFolderShared &= "\"
            Return _PreferenceFolderShared
        End Get
        Set(ByVal sPreferenceFolderShared As String)
            _PreferenceFolderShared = sPreferenceFolderShared
        End Set
    End Property

    Public Property CurrentDatabaseName() As String
        Get
            Return _CurrentDatabaseName
        End Get
        Set(ByVal sCurrentDatabaseName As String)
            _CurrentDatabaseName = sCurrentDatabaseName
            ' Each database gets its own subfolder, created here, so PreferenceFolder must be set
            ' before this property.
            If Not System.IO.Directory.Exists(PreferenceFolder & "CurrentDatabase\" & CurrentDatabaseName & "\") Then
                System.IO.Directory.CreateDirectory(PreferenceFolder & "CurrentDatabase\" & CurrentDatabaseName & "\")
            End If
        End Set
    End Property
    ReadOnly Property ColorRulesFileName() As String
        Get
            ' With PreferenceFolder C:\Prefs\, database Sales and entity Contacts, the private
            ' path is C:\Prefs\CurrentDatabase\Sales\Contacts.ColorRules.xml. When shared, the
            ' path is the shared folder followed by Contacts.ColorRules.xml.
            If SharedPreferences Then
                Return PreferenceFolderShared & EntityName & ".ColorRules.xml"
            Else
                Return PreferenceFolder & "CurrentDatabase\" & CurrentDatabaseName & "\" & EntityName & ".ColorRules.xml"
            End If
        End Get
    End Property

    ReadOnly Property QueriesFileName() As String
        Get
            If SharedPreferences Then
                Return PreferenceFolderShared & EntityName & ".Queries.xml"
            Else
                Return PreferenceFolder & "CurrentDatabase\" & CurrentDatabaseName & "\" & EntityName & ".Queries.xml"
            End If
        End Get
    End Property
    ReadOnly Property ConfigFilenameCurrentDatabase() As String
        Get
            ' The config file is per entity but not per database. Privately it sits directly in
            ' PreferenceFolder, for example C:\Prefs\Contacts.v6.Config.xml, so every database
            ' shares one config for an entity.
            If SharedPreferences Then
                Return PreferenceFolderShared & EntityName & ".v6.Config.xml"
            Else
                Return PreferenceFolder & EntityName & ".v6.Config.xml"
            End If
        End Get
    End Property

    Public Sub New(ByVal sPreferenceFolder As String, ByVal sPreferenceFolderShared As String, ByVal sDatabaseName As String, ByVal sEntityName As String, ByVal lSharedPreferences As Boolean, ByVal UniqueFolderName As String)

        Try
            ' Entity and shared flag come first because ConfigFilenameCurrentDatabase, used below,
            ' reads both.
            EntityName = sEntityName
            SharedPreferences = lSharedPreferences
            PreferenceFolder = sPreferenceFolder
            ' The shared path becomes <shared>\Gallanex\Toolkit\\<UniqueFolderName>, and its getter
            ' adds a trailing backslash. An empty sPreferenceFolderShared leaves it unset, which
            ' requires SharedPreferences to be False.
            If sPreferenceFolderShared <> String.Empty Then PreferenceFolderShared = sPreferenceFolderShared & "\Gallanex\Toolkit\\" & UniqueFolderName : If Not System.IO.Directory.Exists(PreferenceFolderShared) Then System.IO.Directory.CreateDirectory(PreferenceFolderShared)
            ' Must follow PreferenceFolder, because this setter creates a subfolder under it.
            CurrentDatabaseName = sDatabaseName

            'Check if config XML file exists, if not create it
            If Not System.IO.File.Exists(ConfigFilenameCurrentDatabase) Then
                'Create new config xml file
                CreateConfigXMlFile()

            End If
            Try
                'Load config XML into Dataset for read/write
                oDataSetConfig.ReadXml(ConfigFilenameCurrentDatabase)
                ' Sets the key explicitly so that Rows.Find in GetValue and SetValue has a key to
                ' search on.
                oDataSetConfig.Tables(0).PrimaryKey = New System.Data.DataColumn() {oDataSetConfig.Tables(0).Columns("PreferenceName")}
            Catch ex As Exception
                ' Reset clears whatever the failed read left in the DataSet. The file is then
                ' deleted, recreated with defaults and reloaded, so all stored preferences are
                ' lost.
                oDataSetConfig.Reset()
                System.IO.File.Delete(ConfigFilenameCurrentDatabase)
                CreateConfigXMlFile()
                oDataSetConfig.ReadXml(ConfigFilenameCurrentDatabase)
                oDataSetConfig.Tables(0).PrimaryKey = New System.Data.DataColumn() {oDataSetConfig.Tables(0).Columns("PreferenceName")}
            End Try

        Catch ex As Exception
            ' Failures are only logged, so the instance may have no config table loaded, in which
            ' case GetValue returns Nothing.
            Global.Gallanex.Common.Utilities.LogError.Write(ex, "PreferencesDataSet:New")
        End Try

    End Sub

    ''' <summary>
    ''' Writes a fresh config file with its schema and default rows to
    ''' ConfigFilenameCurrentDatabase, overwriting any file there. oDataSetConfig is left untouched.
    ''' </summary>
    Sub CreateConfigXMlFile()


        Dim MyDataSet As New System.Data.DataSet()
        Dim MyTable As System.Data.DataTable = New DataTable(ConfigTableName)

        'Create Column 1: ID
        Dim IDColumn As System.Data.DataColumn = MyTable.Columns.Add("id", System.Type.GetType("System.Int32"))
        IDColumn.AutoIncrement = True

        'Create Column 2: PreferenceName
        MyTable.Columns.Add("PreferenceName", System.Type.GetType("System.String"))


        'Create Column 3: PreferenceValue
        MyTable.Columns.Add("PreferenceValue", System.Type.GetType("System.String"))


        Dim PrimaryKeyColumns(0) As System.Data.DataColumn
        PrimaryKeyColumns(0) = MyTable.Columns("PreferenceName")
        MyTable.PrimaryKey = PrimaryKeyColumns

        'Create Sample Preferences
        Dim MyDataRow As System.Data.DataRow

        ' Every default is stored as text in the PreferenceValue column, including the flags and
        ' the date-range number.
        MyDataRow = MyTable.NewRow()
        MyDataRow.Item("PreferenceName") = "MasterSwitch"
        MyDataRow.Item("PreferenceValue") = "TRUE"
        MyTable.Rows.Add(MyDataRow)


        'Create Chart preferences 
        MyDataRow = MyTable.NewRow()
        MyDataRow.Item("PreferenceName") = "Chart.Visible"
        MyDataRow.Item("PreferenceValue") = "TRUE"
        MyTable.Rows.Add(MyDataRow)


        'Panel preference 
        MyDataRow = MyTable.NewRow()
        MyDataRow.Item("PreferenceName") = "Toolbar.Visible"
        MyDataRow.Item("PreferenceValue") = "TRUE"
        MyTable.Rows.Add(MyDataRow)

        MyDataRow = MyTable.NewRow()
        MyDataRow.Item("PreferenceName") = "Panels.All.Visible"
        MyDataRow.Item("PreferenceValue") = "TRUE"
        MyTable.Rows.Add(MyDataRow)

        MyDataRow = MyTable.NewRow()
        MyDataRow.Item("PreferenceName") = "Panels.Top.Visible"
        MyDataRow.Item("PreferenceValue") = "TRUE"
        MyTable.Rows.Add(MyDataRow)

        MyDataRow = MyTable.NewRow()
        MyDataRow.Item("PreferenceName") = "Panels.Bottom.Visible"
        MyDataRow.Item("PreferenceValue") = "TRUE"
        MyTable.Rows.Add(MyDataRow)


        MyDataRow = MyTable.NewRow()
        MyDataRow.Item("PreferenceName") = "Panels.Left.Visible"
        MyDataRow.Item("PreferenceValue") = "TRUE"
        MyTable.Rows.Add(MyDataRow)

        MyDataRow = MyTable.NewRow()
        MyDataRow.Item("PreferenceName") = "Panels.Right.Visible"
        MyDataRow.Item("PreferenceValue") = "TRUE"
        MyTable.Rows.Add(MyDataRow)


        MyDataRow = MyTable.NewRow()
        MyDataRow.Item("PreferenceName") = "CurrentLayout"
        MyDataRow.Item("PreferenceValue") = "BaseLayout.Layout"
        MyTable.Rows.Add(MyDataRow)

        MyDataRow = MyTable.NewRow()
        MyDataRow.Item("PreferenceName") = "Filter.CurrentDateField"
        MyDataRow.Item("PreferenceValue") = "CREATEDATE"
        MyTable.Rows.Add(MyDataRow)

        MyDataRow = MyTable.NewRow()
        MyDataRow.Item("PreferenceName") = "Filter.CurrentDateRange"
        MyDataRow.Item("PreferenceValue") = "0"
        MyTable.Rows.Add(MyDataRow)

        MyDataRow = MyTable.NewRow()
        MyDataRow.Item("PreferenceName") = "Filter.CurrentDateRangeStart"
        ' Now is converted to text when assigned to the string column, so the range start and end
        ' both default to the moment the file is created.
        MyDataRow.Item("PreferenceValue") = Microsoft.VisualBasic.Now
        MyTable.Rows.Add(MyDataRow)

        MyDataRow = MyTable.NewRow()
        MyDataRow.Item("PreferenceName") = "Filter.CurrentDateRangeEnd"
        MyDataRow.Item("PreferenceValue") = Microsoft.VisualBasic.Now
        MyTable.Rows.Add(MyDataRow)


        MyDataSet.Tables.Add(MyTable)
        ' The schema is written so that reloading keeps the table name and column types.
        MyDataSet.WriteXml(ConfigFilenameCurrentDatabase, System.Data.XmlWriteMode.WriteSchema)
        MyDataSet.Tables.Remove(MyTable)
        MyDataSet.Dispose()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Function GetValue(ByVal AttributeName As String) As String

        Try
            ' Lookup uses the trimmed name. A missing row or a null value gives an empty string,
            ' and any error gives Nothing.
            Dim MyRow As System.Data.DataRow = oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)
            If MyRow Is Nothing Then
                Return String.Empty
            Else
                If MyRow.Item("PreferenceValue") Is System.DBNull.Value Then
                    Return String.Empty
                Else
                    Return CStr(MyRow.Item("PreferenceValue"))
                End If
            End If
        Catch ex As Exception
            Global.Gallanex.Common.Utilities.LogError.Write(ex, "PreferencesDataSet:GetValue")
            Return Nothing
        End Try

    End Function
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Function SetValue(ByVal AttributeName As String, ByVal Value As String) As String
        Try
            Dim lNeedToWrite As Boolean = False
            'Update Memory Dataset
            Dim MyDataRow As System.Data.DataRow = oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)

            If MyDataRow Is Nothing Then
                'Add Row
                MyDataRow = oDataSetConfig.Tables(ConfigTableName).NewRow()
                MyDataRow.Item("PreferenceName") = AttributeName.Trim
                MyDataRow.Item("PreferenceValue") = Value
                oDataSetConfig.Tables(0).Rows.Add(MyDataRow)
                lNeedToWrite = True
            Else
                ' A null stored value or a different value counts as a change. An equal value
                ' leaves lNeedToWrite False, so the disk write is skipped.
                If MyDataRow.Item("PreferenceValue") Is System.DBNull.Value OrElse Not MyDataRow.Item("PreferenceValue") = Value Then
                    'Is a change....
                    MyDataRow.Item("PreferenceValue") = Value
                    lNeedToWrite = True
                End If
            End If

            If lNeedToWrite Then
                Dim iCounter As Integer
                ' Polls every 100 ms while the file is in use. After 51 polls, about 5.1 seconds,
                ' it stops waiting and writes anyway, and a failure then falls through to the
                ' retry below.
                While Global.Gallanex.Common.Utilities.Computer.FileInUse(ConfigFilenameCurrentDatabase)
                    System.Threading.Thread.Sleep(100)
                    iCounter += 1
                    If iCounter > 50 Then Exit While
                End While
                'Write to XML File
                oDataSetConfig.WriteXml(ConfigFilenameCurrentDatabase)
            End If

            ' Value is returned whether or not anything had to be written.
            Return Value
        Catch ex As Exception 'Saving in the same time
            Global.Gallanex.Common.Utilities.LogError.Write(ex, "PreferencesDataSet:SetValue")
            ' On any failure, waits one second and tries the write once more. Nothing is returned
            ' either way, and the in-memory change is kept. With no config table loaded nothing is
            ' written.
            System.Threading.Thread.Sleep(1000)
            Try
                If oDataSetConfig.Tables(ConfigTableName) IsNot Nothing Then oDataSetConfig.WriteXml(ConfigFilenameCurrentDatabase)
            Catch f As Exception
                Global.Gallanex.Common.Utilities.LogError.Write(f, "PreferencesDataSet:SetValue")
                Return Nothing
            End Try
            Return Nothing

        End Try
    End Function


End Class
