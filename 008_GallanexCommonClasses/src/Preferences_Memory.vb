' Keeps one set of named string preferences in a DataSet that mirrors an XML file under the
' preference folder. The constructor sets the paths, creates the folders, writes a default file
' when none exists, loads it and sets PreferenceName as the primary key, so it must finish before
' GetValue or SetValue are used. GetValue reads values from memory only, while SetValue changes
' the row and then rewrites the whole file. Errors are logged through LogError instead of being
' thrown to the caller.
Imports System.IO
Imports Gallanex.Common.Utilities

Public Class Preferences_Memory

#Region " Variables "

    ''' <summary>
    ''' Supplies the version text written as the PreferenceVersion default.
    ''' </summary>
    Private AssemblyInfo As New AssemblyInfo
    Private Const ConfigTableName As String = "ConfigDataSet"
    ''' <summary>
    ''' Holds the loaded settings table; it stays without that table if the constructor fails before
    ''' ReadXml, and lookups then fail.
    ''' </summary>
    Private oDataSetConfig As New System.Data.DataSet
    Private _PreferenceFolder As String
    Private _AppConfigFilename As String
    Private _PreferenceFolderShared As String
    Private _CurrentDatabaseName As String

#End Region

#Region " Properites "
    Public Property PreferenceFolder() As String
        Get
            Return _PreferenceFolder
        End Get
        Set(ByVal Value As String)
            _PreferenceFolder = Value
        End Set
    End Property

    ''' <summary>
    ''' The getter appends a trailing backslash and keeps it, so "C:\Share" reads back as
    ''' "C:\Share\". The field stays Nothing unless a shared folder was given, and reading it then
    ''' returns Nothing.
    ''' </summary>
    Public Property PreferenceFolderShared() As String
        Get
            '//Make sure shared folder ends with a "\"
            If _PreferenceFolderShared IsNot Nothing AndAlso _PreferenceFolderShared.EndsWith("\") = False Then
                _PreferenceFolderShared &= "\"
            End If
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
        End Set
    End Property

    Public Property AppConfigFilename() As String
        Get
            Return _AppConfigFilename
        End Get
        Set(ByVal Value As String)
            _AppConfigFilename = Value
        End Set
    End Property

#End Region

#Region " Methods "

    ''' <summary>
    ''' Failures anywhere in here are logged instead of thrown, so a caller always gets an object,
    ''' even when the folder or file could not be set up.
    ''' </summary>
    Public Sub New(ByVal sPreferenceFolder As String, ByVal sPreferenceFolderShared As String, ByVal CurrentDatabaseName As String)

        Try

            Me.PreferenceFolder = sPreferenceFolder
            Me.CurrentDatabaseName = CurrentDatabaseName
            Me.AppConfigFilename = Me.PreferenceFolder & "Memory.V5.Config.xml"

            '// Shared Folder
            If sPreferenceFolderShared <> String.Empty Then
                ' Example: "D:\Data" becomes "D:\Data\Gallanex\Calendar\".
                Me.PreferenceFolderShared = (sPreferenceFolderShared & "\Gallanex\Calendar\")
                ' CreateDirectory builds every missing level at once, including the Gallanex and
                ' Calendar subfolders.
                If Not Utilities.Computer.FolderExists(Me.PreferenceFolderShared) Then
                    Directory.CreateDirectory(Me.PreferenceFolderShared)
                End If
            End If

            ' The config path used from here on is the folder followed by "\Config.xml", so
            ' "C:\Prefs" gives "C:\Prefs\Config.xml".
            Me.AppConfigFilename = Me.PreferenceFolder & "\Config.xml"

            '//////////////////////////////////////////////////////////////////////////////
            '// Setup Config....
            '//
            If Me.FolderExists(Me.PreferenceFolder) = False Then
                IO.Directory.CreateDirectory(Me.PreferenceFolder)
            End If
            If IO.File.Exists(Me.AppConfigFilename) = False Then
                CreateConfigXMlFile()
            End If

            '//////////////////////////////////////////////////////////////
            '// Retrieve Datasets
            '//
            With oDataSetConfig
                Try
                    ' The file written by CreateConfigXMlFile carries its schema, so the table and
                    ' column names come back as they were declared.
                    .ReadXml(Me.AppConfigFilename)
                    Dim Pk(0) As DataColumn
                    Pk(0) = .Tables(0).Columns("PreferenceName")
                    ' Rows.Find in GetValue and SetValue needs a primary key, so PreferenceName is
                    ' made the key after every load; duplicate names in the file make this throw
                    ' and take the recovery path.
                    .Tables(0).PrimaryKey = Pk
                Catch ex As Exception
                    '//Delete Existing Config File
                    IO.File.Delete(Me.AppConfigFilename)
                    '//Recreate.....
                    CreateConfigXMlFile()
                    '//get them config file
                    .Reset()
                    ' Reset clears whatever the failed read left, and the file has just been
                    ' rebuilt with defaults, so stored values are lost; a failure here falls to
                    ' the outer Catch and leaves no settings table.
                    .ReadXml(Me.AppConfigFilename)
                    Dim Pk(0) As DataColumn
                    Pk(0) = .Tables(0).Columns("PreferenceName")
                    .Tables(0).PrimaryKey = Pk
                End Try
            End With


        Catch ex As Exception
            ' Logged and swallowed; later lookups then return Nothing because the table is
            ' missing.
            LogError.Write(ex, "PreferencesDataSet:New")
        End Try
    End Sub

    ''' <summary>
    ''' Builds the default table in a separate DataSet and writes it, with schema, over
    ''' AppConfigFilename; oDataSetConfig is not touched, so a caller outside the constructor must
    ''' reload to see the defaults.
    ''' </summary>
    Public Sub CreateConfigXMlFile()

        Dim dsSchema As New System.Data.DataSet
        Dim dcColumn As DataColumn
        Dim dRow As DataRow
        Dim Pk(0) As DataColumn
        Dim dtConfig As New System.Data.DataTable(ConfigTableName)

        ' AutoIncrement numbers rows as they are added, starting at 0, so the nine defaults get
        ' ids 0 through 8.
        dcColumn = dtConfig.Columns.Add("id", Type.GetType("System.Int32"))
        dcColumn.AutoIncrement = True

        dtConfig.Columns.Add("PreferenceName", Type.GetType("System.String"))
        dtConfig.Columns.Add("PreferenceValue", Type.GetType("System.String"))

        '//Setup Primary Key
        Pk(0) = dtConfig.Columns("PreferenceName")
        ' The key makes a second row with the same PreferenceName throw a ConstraintException on
        ' Rows.Add.
        dtConfig.PrimaryKey = Pk

        dRow = dtConfig.NewRow()
        dRow("PreferenceName") = "MasterSwitch"
        dRow("PreferenceValue") = "FALSE"
        dtConfig.Rows.Add(dRow)

        dRow = dtConfig.NewRow()
        dRow("PreferenceName") = "PreferenceVersion"
        ' Stored as text like every value in this table; callers convert values themselves.
        dRow("PreferenceValue") = Me.AssemblyInfo.Version
        dtConfig.Rows.Add(dRow)

        dRow = dtConfig.NewRow()
        dRow("PreferenceName") = "MemoryFloor"
        dRow("PreferenceValue") = "30000"
        dtConfig.Rows.Add(dRow)

        dRow = dtConfig.NewRow()
        dRow("PreferenceName") = "AutoResetSwitch"
        dRow("PreferenceValue") = "FALSE"
        dtConfig.Rows.Add(dRow)

        dRow = dtConfig.NewRow()
        ' The interval is in milliseconds: 1800000 / 60000 = 30 minutes.
        dRow("PreferenceName") = "AutoResetInterval"
        dRow("PreferenceValue") = "1800000"  '//ms
        dtConfig.Rows.Add(dRow)

        dRow = dtConfig.NewRow()
        dRow("PreferenceName") = "ToolBarRefreshSpeed"
        dRow("PreferenceValue") = "750"  '//ms
        dtConfig.Rows.Add(dRow)

        dRow = dtConfig.NewRow()
        dRow("PreferenceName") = "ToolBarVisible"
        dRow("PreferenceValue") = "TRUE"
        dtConfig.Rows.Add(dRow)

        dRow = dtConfig.NewRow()
        dRow("PreferenceName") = "ToolBarClickEvent"
        dRow("PreferenceValue") = "ABOUT"
        dtConfig.Rows.Add(dRow)

        dRow = dtConfig.NewRow()
        dRow("PreferenceName") = "ToolBarDisplayStyle"
        dRow("PreferenceValue") = "Image And Text"
        dtConfig.Rows.Add(dRow)

        dsSchema.Tables.Add(dtConfig)

        '//Save the config file....
        dsSchema.WriteXml(Me.AppConfigFilename, XmlWriteMode.WriteSchema)
        dsSchema.Tables.Remove(dtConfig)
        dsSchema.Dispose()

    End Sub

    ''' <summary>
    ''' Reads only the in-memory table, so changes made to the file after loading are not seen.
    ''' </summary>
    Public Function GetValue(ByVal AttributeName As String) As String

        Dim oDataRow As DataRow

        Try

            ' The name is trimmed before the key lookup, so " MasterSwitch " finds "MasterSwitch";
            ' matching follows the table's CaseSensitive setting, which is off by default.
            oDataRow = oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)

            If oDataRow Is Nothing Then
                ' A missing row and a DBNull value both give String.Empty, so a caller cannot tell
                ' them apart.
                Return String.Empty
            ElseIf oDataRow("PreferenceValue") Is Convert.DBNull Then
                Return String.Empty
            End If

            Return CType(oDataRow("PreferenceValue"), String)

        Catch ex As Exception
            LogError.Write(ex, "PreferencesDataSet:GetValue")
            ' Nothing, unlike String.Empty above, marks a failure such as a Nothing name or a
            ' table that never loaded.
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Adds a row when the trimmed name is new, otherwise replaces its value, then saves; it always
    ''' returns Nothing, and the in-memory change stays even when the write fails.
    ''' </summary>
    Public Function SetValue(ByVal AttributeName As String, ByVal Value As String) As String

        Try

            Dim oDataRow As DataRow
            Dim NewDataRow As DataRow
            With oDataSetConfig
                oDataRow = .Tables(ConfigTableName).Rows.Find(AttributeName.Trim)
                If oDataRow Is Nothing Then
                    NewDataRow = .Tables(ConfigTableName).NewRow
                    NewDataRow("PreferenceName") = AttributeName.Trim
                    NewDataRow("PreferenceValue") = Value
                    .Tables(0).Rows.Add(NewDataRow)
                Else
                    oDataRow("PreferenceValue") = Value
                End If

                ' The whole DataSet is rewritten without schema, so on the next load ReadXml
                ' infers the columns from the data.
                .WriteXml(Me.AppConfigFilename)
            End With

        Catch ex As Exception
            LogError.Write(ex, "PreferencesDataSet:SetValue")
        End Try

        Return Nothing

    End Function

    ''' <summary>
    ''' Shared check used by the constructor; DirectoryInfo.Exists is false for a missing path or
    ''' for one that names a file.
    ''' </summary>
    Public Shared Function FolderExists(ByVal FolderPath As String) As Boolean

        Dim oDirectory As New System.IO.DirectoryInfo(FolderPath)

        Return oDirectory.Exists

    End Function

#End Region

End Class
