' Keeps named string preferences for one entity in an XML file, loaded into a DataSet whose single
' table is keyed on PreferenceName. The constructor sets the entity name, the shared flag and the
' folders, writes a default file if none exists, then loads it. If loading fails, it deletes the
' file, writes a fresh default and loads that instead. GetValue and SetValue then look up rows by
' trimmed name, and SetValue rewrites the whole file after each change. Every file path depends on
' SharedPreferences, EntityName and the folders, so these must be set before any path is read.
Imports System.IO
Imports Gallanex.Common.Utilities

''' <summary>
''' Preferences_View is a string key based value object intended to
''' be used by windows forms that need to remember user preferences between
''' application sessions.
''' </summary>
Public Class Preferences_View
    ''' <summary>
    ''' Table name used when the default file is built and in every lookup; the file is written with
    ''' its schema, so ReadXml restores the table under this name.
    ''' </summary>
    Private Const ConfigTableName As String = "ConfigDataSet"

    Private _EntityName As String = ""
    Private _PreferenceFolder As String
    Private _PreferenceFolderShared As String
    Private _CurrentDatabaseName As String
    Private _SharedPreferences As Boolean = False
    Private _TemplateFolder As String = ""

    ''' <summary>
    ''' In-memory copy of the config file; GetValue and SetValue read it, and SetValue writes it
    ''' back to disk.
    ''' </summary>
    Private oDataSetConfig As New DataSet


    Public Property SharedPreferences() As Boolean
        Get
            Return _SharedPreferences
        End Get
        Set(ByVal Value As Boolean)
            _SharedPreferences = Value
        End Set
    End Property
    Public Property EntityName() As String
        Get
            Return _EntityName
        End Get
        Set(ByVal Value As String)
            _EntityName = Value
        End Set
    End Property
    Public Property PreferenceFolder() As String
        Get
            ' Normalises the stored value in place, so "C:\Prefs" becomes "C:\Prefs\" on first
            ' read and stays that way; the field must already hold a value.
            If Not _PreferenceFolder.EndsWith("\") Then _PreferenceFolder += "\"
            Return _PreferenceFolder
        End Get
        Set(ByVal Value As String)
            _PreferenceFolder = Value
            Try
                ' A failure to create the folder is only logged, so construction goes on and later
                ' file access may fail instead.
                If Not Computer.FolderExists(_PreferenceFolder) Then Directory.CreateDirectory(_PreferenceFolder)
            Catch ex As Exception
                LogError.Write(ex, "set_PreferenceFolder")
            End Try
        End Set
    End Property

    Public Property PreferenceFolderShared() As String
        Get
            ' Same trailing-backslash normalisation as PreferenceFolder; unlike that setter, this
            ' one creates no folder, so the constructor does it.
            If Not _PreferenceFolderShared.EndsWith("\") Then _PreferenceFolderShared += "\"
            Return _PreferenceFolderShared
        End Get
        Set(ByVal Value As String)
            _PreferenceFolderShared = Value

        End Set
    End Property

    Public Property CurrentDatabaseName() As String
        Get
            Return _CurrentDatabaseName
        End Get
        Set(ByVal Value As String)
            _CurrentDatabaseName = Value

            ' Builds the folder from PreferenceFolder, so that property must be set first; errors
            ' here are not caught in the setter.
            If Not Directory.Exists(PreferenceFolder + "CurrentDatabase\" + CurrentDatabaseName + "\") Then Directory.CreateDirectory(PreferenceFolder + "CurrentDatabase\" + CurrentDatabaseName + "\")

        End Set
    End Property

    Public ReadOnly Property ColorRulesFileName() As String
        Get
            ' Example: folder "C:\P\", database "Sales" and entity "Orders" give
            ' "C:\P\CurrentDatabase\Sales\Orders.ColorRules.xml" when not shared, or the shared
            ' folder plus "Orders.ColorRules.xml" when shared.
            If SharedPreferences Then
                Return PreferenceFolderShared & EntityName & ".ColorRules.xml"
            Else
                Return PreferenceFolder & "CurrentDatabase\" & CurrentDatabaseName & "\" & EntityName & ".ColorRules.xml"
            End If
        End Get
    End Property
    Public ReadOnly Property QueriesFileName() As String
        Get
            If SharedPreferences Then
                Return PreferenceFolderShared & EntityName & ".Queries.xml"
            Else
                Return PreferenceFolder & "CurrentDatabase\" & CurrentDatabaseName & "\" & EntityName & ".Queries.xml"
            End If
        End Get
    End Property
    ''' <summary>
    ''' Unlike the two paths above, the non-shared config path sits directly in PreferenceFolder
    ''' rather than under CurrentDatabase, so one config file serves every database for this entity.
    ''' </summary>
    Public ReadOnly Property ConfigFilenameCurrentDatabase() As String
        Get
            If SharedPreferences Then
                Return PreferenceFolderShared & EntityName & ".v5.Config.xml"
            Else
                Return PreferenceFolder & EntityName & ".v5.Config.xml"
            End If
        End Get
    End Property


    ''' <summary>
    ''' The order of assignments matters: the folders must be set before CurrentDatabaseName, whose
    ''' setter builds a path from PreferenceFolder, and all of them before
    ''' ConfigFilenameCurrentDatabase is read.
    ''' </summary>
    Public Sub New(ByVal sPreferenceFolder As String, ByVal sPreferenceFolderShared As String, ByVal sDatabaseName As String, ByVal sEntityName As String, ByVal lSharedPreferences As Boolean, ByVal UniqueFolderName As String)
        Try
            EntityName = sEntityName
            SharedPreferences = lSharedPreferences
            PreferenceFolder = sPreferenceFolder

            If Not sPreferenceFolderShared = String.Empty Then
                ' With "S:" and "App1" this stores "S:\Gallanex\Toolkit\\App1", and the getter
                ' adds a final backslash; an empty argument leaves the shared folder unset.
                PreferenceFolderShared = sPreferenceFolderShared & "\Gallanex\Toolkit\\" & UniqueFolderName
                If Not Directory.Exists(PreferenceFolderShared) Then Directory.CreateDirectory(PreferenceFolderShared)
            End If

            CurrentDatabaseName = sDatabaseName
            ' An existing file is kept as is; defaults are written only when no file exists.
            If Not System.IO.File.Exists(ConfigFilenameCurrentDatabase) Then
                CreateConfigXMlFile()
            End If
            Try
                oDataSetConfig.ReadXml(ConfigFilenameCurrentDatabase)
                ' Sets the key that Rows.Find in GetValue and SetValue relies on.
                oDataSetConfig.Tables(0).PrimaryKey = New DataColumn() {oDataSetConfig.Tables(0).Columns("PreferenceName")}
            Catch ex As Exception
                'Couldn't read the XML File -- delete and recreate it
                IO.File.Delete(ConfigFilenameCurrentDatabase)
                ' Recovery path: if this second read also fails, the outer handler logs it and the
                ' object keeps whatever was loaded.
                CreateConfigXMlFile()
                oDataSetConfig.ReadXml(ConfigFilenameCurrentDatabase)
                oDataSetConfig.Tables(0).PrimaryKey = New DataColumn() {oDataSetConfig.Tables(0).Columns("PreferenceName")}
            End Try
        Catch ex As Exception
            ' The constructor never throws; every failure ends here as a log entry.
            LogError.Write(ex, "PreferencesDataSet:New")
        End Try
    End Sub

    Public Sub CreateConfigXMlFile()

        Dim oDataSet As New DataSet
        Dim oDataColumn As DataColumn
        Dim oDataTable As New DataTable(ConfigTableName)
        ' The id column auto-increments, but rows are found by PreferenceName, which is the
        ' primary key.
        oDataColumn = oDataTable.Columns.Add("id", Type.GetType("System.Int32"))
        oDataColumn.AutoIncrement = True

        oDataTable.Columns.Add("PreferenceName", Type.GetType("System.String"))
        oDataTable.Columns.Add("PreferenceValue", Type.GetType("System.String"))
        ' With this key, adding a second row with the same name throws, so each default name
        ' appears once.
        oDataTable.PrimaryKey = New DataColumn() {oDataTable.Columns("PreferenceName")}

        Dim oDataRow As DataRow
        oDataRow = oDataTable.NewRow()
        oDataRow("PreferenceName") = "MasterSwitch"
        oDataRow("PreferenceValue") = "TRUE"
        oDataTable.Rows.Add(oDataRow)

        oDataRow = oDataTable.NewRow()
        oDataRow("PreferenceName") = "Chart.Visible"
        oDataRow("PreferenceValue") = "TRUE"
        oDataTable.Rows.Add(oDataRow)

        oDataRow = oDataTable.NewRow()
        oDataRow("PreferenceName") = "Toolbar.Visible"
        oDataRow("PreferenceValue") = "TRUE"
        oDataTable.Rows.Add(oDataRow)

        oDataRow = oDataTable.NewRow()
        oDataRow("PreferenceName") = "Panels.All.Visible"
        oDataRow("PreferenceValue") = "TRUE"
        oDataTable.Rows.Add(oDataRow)

        oDataRow = oDataTable.NewRow()
        oDataRow("PreferenceName") = "Panels.Top.Visible"
        oDataRow("PreferenceValue") = "TRUE"
        oDataTable.Rows.Add(oDataRow)

        oDataRow = oDataTable.NewRow()
        oDataRow("PreferenceName") = "Panels.Bottom.Visible"
        oDataRow("PreferenceValue") = "TRUE"
        oDataTable.Rows.Add(oDataRow)

        oDataRow = oDataTable.NewRow()
        oDataRow("PreferenceName") = "Panels.Left.Visible"
        oDataRow("PreferenceValue") = "TRUE"
        oDataTable.Rows.Add(oDataRow)

        oDataRow = oDataTable.NewRow()
        oDataRow("PreferenceName") = "Panels.Right.Visible"
        oDataRow("PreferenceValue") = "TRUE"
        oDataTable.Rows.Add(oDataRow)

        oDataRow = oDataTable.NewRow()
        oDataRow("PreferenceName") = "CurrentLayout"
        oDataRow("PreferenceValue") = "BaseLayout.Layout"
        oDataTable.Rows.Add(oDataRow)

        oDataRow = oDataTable.NewRow()
        oDataRow("PreferenceName") = "Filter.CurrentDateField"
        oDataRow("PreferenceValue") = "CREATEDATE"
        oDataTable.Rows.Add(oDataRow)

        oDataRow = oDataTable.NewRow()
        oDataRow("PreferenceName") = "Filter.CurrentDateRange"
        oDataRow("PreferenceValue") = "0"
        oDataTable.Rows.Add(oDataRow)

        oDataRow = oDataTable.NewRow()
        oDataRow("PreferenceName") = "Filter.CurrentDateRangeStart"
        ' Now is stored in a string column, so the start and end dates are saved as text.
        oDataRow("PreferenceValue") = Now
        oDataTable.Rows.Add(oDataRow)

        oDataRow = oDataTable.NewRow()
        oDataRow("PreferenceName") = "Filter.CurrentDateRangeEnd"
        oDataRow("PreferenceValue") = Now
        oDataTable.Rows.Add(oDataRow)

        oDataSet.Tables.Add(oDataTable)
        ' WriteSchema keeps the table name and column types in the file, so a later ReadXml
        ' restores them.
        oDataSet.WriteXml(ConfigFilenameCurrentDatabase, XmlWriteMode.WriteSchema)
        oDataSet.Tables.Remove(oDataTable)
        oDataSet.Dispose()

    End Sub

    Public Function GetValue(ByVal AttributeName As String) As String

        Try
            ' The name is trimmed, so " Chart.Visible " finds "Chart.Visible"; a missing row or a
            ' null value both return an empty string.
            Dim oDataRow As DataRow = oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)
            If oDataRow Is Nothing Then
                Return String.Empty
            Else
                If oDataRow("PreferenceValue") Is DBNull.Value Then
                    Return String.Empty
                Else
                    Return CType(oDataRow("PreferenceValue"), String)
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "PreferencesDataSet:GetValue")
            ' An error returns Nothing rather than an empty string, which lets callers tell a
            ' failure from a missing preference.
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns the given value on success and Nothing on failure; the file is written only when a
    ''' row is added or its value changes.
    ''' </summary>
    Public Function SetValue(ByVal AttributeName As String, ByVal Value As String) As String
        Try
            Dim bModified As Boolean = False
            Dim oRow As DataRow = oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)
            If oRow Is Nothing Then
                Dim oNewRow As DataRow = oDataSetConfig.Tables(ConfigTableName).NewRow
                oNewRow("PreferenceName") = AttributeName.Trim
                oNewRow("PreferenceValue") = Value
                ' Tables(0) is the same table as Tables(ConfigTableName), since the loaded data
                ' set holds only that table.
                oDataSetConfig.Tables(0).Rows.Add(oNewRow)
                bModified = True
            Else
                ' A null value or a different value counts as a change; setting the same value
                ' again skips the disk write.
                If oRow("PreferenceValue") Is DBNull.Value OrElse Not oRow("PreferenceValue") = Value Then
                    oRow("PreferenceValue") = Value
                    bModified = True
                End If
            End If
            If bModified Then
                Dim ctr As Integer = 0
                ' Polls every 100 ms; ctr exits at 51, so the wait is about 5.1 seconds at most,
                ' after which the write is tried anyway.
                Do While Computer.FileInUse(ConfigFilenameCurrentDatabase)
                    Threading.Thread.Sleep(100)
                    ctr += 1
                    If ctr > 50 Then Exit Do
                Loop
                ' Writes the whole data set, not just the changed row.
                oDataSetConfig.WriteXml(ConfigFilenameCurrentDatabase)
            End If
            Return Value
        Catch ex As Exception
            LogError.Write(ex, "PreferencesDataSet:SetValue")
            ' After a failure, waits 5 seconds and tries one more write of the in-memory data,
            ' which keeps any change already made to the row.
            Threading.Thread.Sleep(5000)

            Try
                oDataSetConfig.WriteXml(ConfigFilenameCurrentDatabase)
            Catch ex2 As Exception
                LogError.Write(ex2, "PreferencesDataSet:SetValue")
                Return Nothing
            End Try
            Return Nothing
        End Try
    End Function

End Class
