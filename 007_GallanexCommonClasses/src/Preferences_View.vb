' Keeps per-entity name/value preferences in a single DataSet table that is loaded from and saved
' back to an XML config file. The constructor sets the entity, local folder, optional shared
' folder and database name, creating directories as it goes, then loads the config file, first
' writing a default one if the file is missing or unreadable. GetValue and SetValue find rows by
' the primary key on PreferenceName, and every SetValue rewrites the whole file. The file-name
' properties choose between the shared folder and the local folder through SharedPreferences. That
' property reads its answer from the loaded table once the table exists, so the constructor must
' set it before and after loading.
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.LogError
Imports Gallanex.Common.Utilities.Computer

Public Class Preferences_View
    Inherits Object

    ''' <summary>
    ''' Name of the one table in the config file; whether a table with this name exists is also how
    ''' the code tells that the file has been loaded.
    ''' </summary>
    Private Const ConfigTableName As String = "ConfigDataSet"

    Private _EntityName As String = ""

    Private _PreferenceFolder As String
    Private _PreferenceFolderShared As String
    Private _CurrentDatabaseName As String
    Private _SharedPreferences As Boolean = False
    Private _TemplateFolder As String = ""

    Public Property SharedPreferences() As Boolean
        Get
            ' Before loading, Tables(name) returns Nothing and the field decides. Afterwards only
            ' a "SharedPreferences" row equal to "TRUE" counts, so a missing row reads as False.
            If oDataSetConfig.Tables(ConfigTableName) IsNot Nothing Then
                Return IIf(Me.GetValue("SharedPreferences") = "TRUE", True, False)
            Else
                Return Me._SharedPreferences
            End If
        End Get
        Set(ByVal value As Boolean)
            Me._SharedPreferences = value
            ' Once the table is loaded, the setter goes through SetValue, so the config file is
            ' rewritten on disk.
            If oDataSetConfig.Tables(ConfigTableName) IsNot Nothing Then
                Me.SetValue("SharedPreferences", IIf(value = True, "TRUE", "FALSE"))
            End If
        End Set
    End Property


#Region " Properties "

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
            ' Reading the property adds a trailing backslash and stores it back in the field. The
            ' setter must therefore have run first, and callers can join names straight onto the
            ' result.
            If Me._PreferenceFolder.EndsWith("\") = False Then
                Me._PreferenceFolder = Me._PreferenceFolder & "\"
            End If
            Return Me._PreferenceFolder
        End Get
        Set(ByVal Value As String)
            Me._PreferenceFolder = Value
            Try
                ' A failure to create the folder is only logged. The value stays set, and later
                ' file access in that folder can still fail.
                If Gallanex.Common.Utilities.Computer.FolderExists(Me._PreferenceFolder) = False Then
                    System.IO.Directory.CreateDirectory(Me._PreferenceFolder)
                End If
            Catch ex As System.Exception
                LogError.Write(ex, "set_PreferenceFolder")
            End Try

        End Set
    End Property

    Public Property PreferenceFolderShared() As String
        Get
            ' Same trailing-backslash normalisation as PreferenceFolder; this setter creates no
            ' directory.
            If Me._PreferenceFolderShared.EndsWith("\") = False Then
                Me._PreferenceFolderShared = Me._PreferenceFolderShared & "\"
            End If
            Return Me._PreferenceFolderShared
        End Get
        Set(ByVal Value As String)
            Me._PreferenceFolderShared = Value
        End Set
    End Property

    Public Property CurrentDatabaseName() As String
        Get
            Return _CurrentDatabaseName
        End Get
        Set(ByVal Value As String)
            _CurrentDatabaseName = Value
            ' Builds the path from PreferenceFolder, so PreferenceFolder has to be set before this
            ' property, as the constructor does.
            If System.IO.Directory.Exists(Me.PreferenceFolder & "CurrentDatabase\" & Me.CurrentDatabaseName & "\") = False Then
                System.IO.Directory.CreateDirectory(Me.PreferenceFolder & "CurrentDatabase\" & Me.CurrentDatabaseName & "\")
            End If
        End Set
    End Property

#Region " FQ Filenames "

    Public ReadOnly Property ColorRulesFileName() As String
        Get
            ' Example: with local folder "C:\Prefs", database "Sales" and entity "Contacts", the
            ' result is "C:\Prefs\CurrentDatabase\Sales\Contacts.ColorRules.xml". The shared file
            ' is not split by database.
            If SharedPreferences = True Then
                Return Me.PreferenceFolderShared & Me.EntityName & ".ColorRules.xml"
            Else
                Return Me.PreferenceFolder & "CurrentDatabase\" & Me.CurrentDatabaseName & "\" & Me.EntityName & ".ColorRules.xml"
            End If
        End Get
    End Property

    Public ReadOnly Property QueriesFileName() As String
        Get
            If SharedPreferences = True Then
                Return Me.PreferenceFolderShared & Me.EntityName & ".Queries.xml"
            Else
                Return Me.PreferenceFolder & "CurrentDatabase\" & Me.CurrentDatabaseName & "\" & Me.EntityName & ".Queries.xml"
            End If
        End Get
    End Property

    Public ReadOnly Property ConfigFilenameCurrentDatabase() As String
        Get
            If SharedPreferences = True Then
                Return Me.PreferenceFolderShared & Me.EntityName & ".v4.Config.xml"
            Else
                ' The local config file sits in the root of the preference folder, not under the
                ' per-database subfolder that the rule and query files use.
                Return Me.PreferenceFolder & Me.EntityName & ".v4.Config.xml"
            End If
        End Get
    End Property

#End Region

#End Region

#Region " Private Variables "

    ''' <summary>
    ''' Holds the loaded config. The code refers to the same table both as Tables(0) and as
    ''' Tables(ConfigTableName).
    ''' </summary>
    Private oDataSetConfig As System.Data.DataSet = New System.Data.DataSet

#End Region


    Public Sub New(ByVal sPreferenceFolder As String, _
                   ByVal sPreferenceFolderShared As String, _
                   ByVal sDatabaseName As String, _
                   ByVal sEntityName As String, _
                   ByVal lSharedPreferences As Boolean,
                   ByVal UniqueFolderName As String)

        MyBase.New()
        Try
            ' The order matters: the entity name and folders must be set before
            ' CurrentDatabaseName creates its subfolder, and before ConfigFilenameCurrentDatabase
            ' is first read.
            Me.EntityName = sEntityName
            Me.PreferenceFolder = sPreferenceFolder

            If sPreferenceFolderShared <> String.Empty Then
                ' A fixed subfolder path and UniqueFolderName are appended to the shared root.
                ' With an empty root the shared field stays unset, and the next line forces
                ' SharedPreferences to False.
                Me.PreferenceFolderShared = sPreferenceFolderShared & "\Gallanex\Toolkit\\" & UniqueFolderName
                If System.IO.Directory.Exists(Me.PreferenceFolderShared) = False Then
                    System.IO.Directory.CreateDirectory(Me.PreferenceFolderShared)
                End If
            End If

            Me.CurrentDatabaseName = sDatabaseName

            ' The table is not loaded yet, so this sets only the field that picks the config path.
            ' Without a shared folder the local files are used.
            Me.SharedPreferences = lSharedPreferences AndAlso sPreferenceFolderShared <> String.Empty

            If System.IO.File.Exists(Me.ConfigFilenameCurrentDatabase) = False Then
                ' CreateConfigXMlFile writes to whichever path SharedPreferences has just chosen,
                ' so a missing shared file is created in the shared folder.
                CreateConfigXMlFile()
            End If

            Try
                oDataSetConfig.ReadXml(Me.ConfigFilenameCurrentDatabase)
                oDataSetConfig.Tables(0).PrimaryKey = New System.Data.DataColumn() {oDataSetConfig.Tables(0).Columns("PreferenceName")}
            Catch ex As Exception
                ' Any failure to read the file or set the key, such as malformed XML, discards the
                ' in-memory data, deletes the file and reloads a freshly written default file. An
                ' error in this second attempt reaches the outer handler.
                oDataSetConfig.Reset()
                System.IO.File.Delete(Me.ConfigFilenameCurrentDatabase)
                CreateConfigXMlFile()
                oDataSetConfig.ReadXml(Me.ConfigFilenameCurrentDatabase)
                oDataSetConfig.Tables(0).PrimaryKey = New System.Data.DataColumn() {oDataSetConfig.Tables(0).Columns("PreferenceName")}
            End Try

            ' The table now exists, so this second assignment stores the flag as a row and saves
            ' the file. The default file has no such row, so without this step the getter would
            ' return False.
            Me.SharedPreferences = lSharedPreferences AndAlso sPreferenceFolderShared <> String.Empty

        Catch ex As System.Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "PreferencesDataSet:New")
        End Try
    End Sub

#Region " CreateConfigXMLFile "
    ''' <summary>
    ''' Writes a new default config to the current config path, overwriting any file already there.
    ''' It does not touch oDataSetConfig, so the caller must reload the file afterwards.
    ''' </summary>
    Public Sub CreateConfigXMlFile()

        Dim oDataSet As New System.Data.DataSet
        Dim oDataTable As New System.Data.DataTable(ConfigTableName)
        Dim oDataColumn As System.Data.DataColumn
        Dim oDataRow As DataRow

        oDataColumn = oDataTable.Columns.Add("id", Type.GetType("System.Int32"))
        ' With the default seed 0 and step 1, the thirteen default rows get ids 0 to 12.
        oDataColumn.AutoIncrement = True
        oDataTable.Columns.Add("PreferenceName", Type.GetType("System.String"))
        oDataTable.Columns.Add("PreferenceValue", Type.GetType("System.String"))
        ' The key on PreferenceName makes a duplicate name fail when it is added. It also lets
        ' Rows.Find look rows up by name.
        oDataTable.PrimaryKey = New System.Data.DataColumn() {oDataTable.Columns("PreferenceName")}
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
        ' The column is a string column, so the current date and time are stored as their string
        ' form.
        oDataRow("PreferenceValue") = Now
        oDataTable.Rows.Add(oDataRow)

        oDataRow = oDataTable.NewRow()
        oDataRow("PreferenceName") = "Filter.CurrentDateRangeEnd"
        oDataRow("PreferenceValue") = Now
        oDataTable.Rows.Add(oDataRow)

        oDataSet.Tables.Add(oDataTable)
        ' The schema is written inline so that the reload in the constructor gets the column types
        ' and the table name ConfigDataSet back.
        oDataSet.WriteXml(Me.ConfigFilenameCurrentDatabase, XmlWriteMode.WriteSchema)
        oDataSet.Tables.Remove(oDataTable)
        oDataSet.Dispose()

    End Sub
#End Region

    ''' <summary>
    ''' Returns an empty string both for a name that has no row and for a row whose value is DBNull.
    ''' If the lookup throws, for example because no table is loaded, it logs the error and returns
    ''' Nothing, so callers can tell the two cases apart.
    ''' </summary>
    Public Function GetValue(ByVal AttributeName As String) As String
        Dim oDataRow As System.Data.DataRow
        Try
            ' Surrounding spaces in the name are ignored, so " Chart.Visible " finds the
            ' "Chart.Visible" row.
            oDataRow = oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)
            If oDataRow Is Nothing Then
                Return String.Empty
            Else
                If oDataRow("PreferenceValue") Is System.DBNull.Value Then
                    Return String.Empty
                Else
                    Return oDataRow("PreferenceValue")
                End If
            End If
        Catch ex As System.Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "PreferencesDataSet:GetValue")
            Return Nothing
        End Try
    End Function

#Region " SetValue "

    ''' <summary>
    ''' Updates or adds one row, then saves the whole DataSet. It returns Value on success and
    ''' Nothing if saving fails.
    ''' </summary>
    Public Function SetValue(ByVal AttributeName As String, _
                             ByVal Value As String) As String
        Dim oDataRow As System.Data.DataRow
        Dim oNewDataRow As System.Data.DataRow
        Dim ii As Integer
        Try
            ' The name is trimmed for the lookup and for a new row.
            oDataRow = oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)
            If oDataRow Is Nothing Then
                oNewDataRow = oDataSetConfig.Tables(ConfigTableName).NewRow
                oNewDataRow("PreferenceName") = AttributeName.Trim
                oNewDataRow("PreferenceValue") = Value
                oDataSetConfig.Tables(0).Rows.Add(oNewDataRow)
            Else
                oDataRow("PreferenceValue") = Value
            End If

            ' Wait until the config file is no longer in use
            ii = 0
            ' Polls every 100 ms. The counter exits after 51 polls, about 5.1 seconds, and the
            ' write then goes ahead even if the file is still busy.
            While Gallanex.Common.Utilities.Computer.FileInUse(Me.ConfigFilenameCurrentDatabase) = True
                Threading.Thread.Sleep(100)
                ii = ii + 1
                If ii > 50 Then
                    Exit While
                End If
            End While

            ' WriteXml with no mode leaves out the inline schema that CreateConfigXMlFile wrote,
            ' so a later load infers the columns from the data.
            oDataSetConfig.WriteXml(Me.ConfigFilenameCurrentDatabase)

            ' When the shared file is active, the same data is also copied to the local config
            ' file.
            If Me.ConfigFilenameCurrentDatabase <> Me.PreferenceFolder & Me.EntityName & ".v4.Config.xml" Then
                oDataSetConfig.WriteXml(Me.PreferenceFolder & Me.EntityName & ".v4.Config.xml")
            End If
            Return Value
        Catch ex As System.Exception
            ' After any failure it waits 5 seconds and tries one more write. The function returns
            ' Nothing whether or not that retry works, and logs only if the retry also fails.
            System.Threading.Thread.Sleep(5000)
            Try
                If oDataSetConfig.Tables(ConfigTableName) IsNot Nothing Then oDataSetConfig.WriteXml(Me.ConfigFilenameCurrentDatabase)
            Catch ex2 As Exception
                Gallanex.Common.Utilities.LogError.Write(ex2, "PreferencesDataSet:SetValue")
                Return Nothing
            End Try
            Return Nothing
        End Try

    End Function

#End Region

End Class
