' Loads the per-user memory and toolbar preferences from the preference folder's config file into
' an in-memory table keyed by PreferenceName, then reads or writes single values by name. When the
' support folder is missing, the constructor runs the preference upgrade first. It then creates
' the preference folder and a default file as needed and loads the file, rebuilding it from
' defaults if it cannot be read. Every SetValue call writes the whole table back to the file.
Imports Gallanex.Common.Utilities

''' <summary>
''' Memory and toolbar settings, kept in Config.xml in the per-user preference folder. For the
''' shared folder, only a Gallanex\Calendar subfolder is created here.
''' </summary>
Public Class Preferences_Memory
    ''' <summary>
    ''' Supplies the version stored as PreferenceVersion when the default file is created.
    ''' </summary>
    Dim AssemblyInfo As AssemblyInfo = New AssemblyInfo
    Private Const ConfigTableName As String = "ConfigDataSet"

    ''' <summary>
    ''' Per-user folder. Its getter adds no trailing backslash, so the constructor inserts one when
    ''' building the file name.
    ''' </summary>
    Private _PreferenceFolder As String
    Private _AppConfigFilename As String
    Private oDataSetConfig As New DataSet
    Private _PreferenceFolderShared As String
    Private _CurrentDatabaseName As String

    Public Property PreferenceFolder() As String
        Get
            Return _PreferenceFolder
        End Get
        Set(ByVal value As String)
            _PreferenceFolder = value
        End Set
    End Property

    Public Property PreferenceFolderShared() As String
        Get
            ' Nothing is returned unchanged; any other value gains a trailing backslash, which is
            ' stored back.
            If _PreferenceFolderShared IsNot Nothing AndAlso _PreferenceFolderShared.EndsWith("\") = False Then
                _PreferenceFolderShared = _PreferenceFolderShared & "\"
            End If

            Return _PreferenceFolderShared
        End Get
        Set(ByVal value As String)
            _PreferenceFolderShared = value
        End Set
    End Property


    Public Property CurrentDatabaseName() As String
        Get
            Return _CurrentDatabaseName
        End Get
        Set(ByVal value As String)
            _CurrentDatabaseName = value
        End Set
    End Property

    Public Property AppConfigFilename() As String
        Get
            Return _AppConfigFilename
        End Get
        Set(ByVal value As String)
            _AppConfigFilename = value
        End Set
    End Property

    Public Sub New(ByVal sPreferenceFolder As String, ByVal sPreferenceFolderShared As String, ByVal CurrentDatabaseName As String)
        Try
            ' Both upgrade routines run, in this order, before the folder or the file is touched
            ' whenever the support folder is missing.
            If System.IO.Directory.Exists(GallanexEnumorators.GetPreferencePath & GallanexEnumorators.GallanexSupportFolder) = False Then
                UpgradePreferences.UpgradePreferencesV6toV7()
                UpgradePreferences.UpgradePreferencesToV12()
            End If

            Me.PreferenceFolder = sPreferenceFolder
            Me.CurrentDatabaseName = CurrentDatabaseName

            AppConfigFilename = PreferenceFolder & "Memory.V7.Config.xml"

            If sPreferenceFolderShared <> String.Empty Then
                ' Example: "S:\Data" becomes "S:\Data\Gallanex\Calendar\".
                PreferenceFolderShared = sPreferenceFolderShared & "\Gallanex\Calendar\"

                If Computer.FolderExists(PreferenceFolderShared) = False Then
                    System.IO.Directory.CreateDirectory(PreferenceFolderShared)
                End If
            End If

            ' Example: folder "C:\Prefs" gives "C:\Prefs\Config.xml". CreateConfigXMlFile, the
            ' load below and SetValue all use this name.
            AppConfigFilename = Me.PreferenceFolder & "\" & "Config.xml"

            ' The folder is created before the default file is written, since WriteXml to a path
            ' in a missing folder fails.
            If FolderExists(PreferenceFolder) = False Then
                System.IO.Directory.CreateDirectory(PreferenceFolder)
            End If

            If System.IO.File.Exists(AppConfigFilename) = False Then
                CreateConfigXMlFile()
            End If


            With oDataSetConfig
                Try
                    .ReadXml(AppConfigFilename)
                    ' The key is set again after each load, because files rewritten by SetValue
                    ' carry no schema and Rows.Find needs a key.
                    .Tables(0).PrimaryKey = New DataColumn() {.Tables(0).Columns("PreferenceName")}
                Catch ex As Exception
                    ' An unreadable file is deleted and regenerated from defaults, Reset clears
                    ' the partly loaded DataSet, and the load is repeated; a second failure
                    ' reaches the outer Catch.
                    IO.File.Delete(AppConfigFilename)
                    CreateConfigXMlFile()
                    .Reset()
                    .ReadXml(AppConfigFilename)
                    .Tables(0).PrimaryKey = New DataColumn() {.Tables(0).Columns("PreferenceName")}
                End Try

            End With
        Catch ex As Exception
            ' Failures are only logged and the instance is still created. If no table loaded,
            ' GetValue returns Nothing and SetValue only logs.
            LogError.Write(ex, "PreferencesDataSet:New")
        End Try
    End Sub

    ''' <summary>
    ''' Writes a fresh default table with inline schema to AppConfigFilename through a separate
    ''' DataSet; the constructor loads it afterwards.
    ''' </summary>
    Public Sub CreateConfigXMlFile()
        Dim p_oDS = New DataSet
        Dim p_oDT = New DataTable(ConfigTableName)
        Dim p_oDR As DataRow
        Dim p_oDC As DataColumn

        p_oDC = p_oDT.Columns.Add("id", Type.GetType("System.Int32"))
        p_oDC.AutoIncrement = True
        p_oDT.Columns.Add("PreferenceName", Type.GetType("System.String"))
        p_oDT.Columns.Add("PreferenceValue", Type.GetType("System.String"))

        Dim PrimaryKey(0) As DataColumn
        PrimaryKey(0) = p_oDT.Columns("PreferenceName")
        p_oDT.PrimaryKey = PrimaryKey

        p_oDR = p_oDT.NewRow
        p_oDR("PreferenceName") = "MasterSwitch"
        ' Every default is stored as a string, and GetValue returns it as text, e.g. "30000" for
        ' MemoryFloor.
        p_oDR("PreferenceValue") = "FALSE"
        p_oDT.Rows.Add(p_oDR)

        p_oDR = p_oDT.NewRow
        p_oDR("PreferenceName") = "PreferenceVersion"
        ' The version is recorded when the file is created; in this class only SetValue can change
        ' it afterwards.
        p_oDR("PreferenceValue") = AssemblyInfo.Version
        p_oDT.Rows.Add(p_oDR)

        p_oDR = p_oDT.NewRow
        p_oDR("PreferenceName") = "MemoryFloor"
        p_oDR("PreferenceValue") = "30000"
        p_oDT.Rows.Add(p_oDR)


        p_oDR = p_oDT.NewRow
        p_oDR("PreferenceName") = "AutoResetSwitch"
        p_oDR("PreferenceValue") = "FALSE"
        p_oDT.Rows.Add(p_oDR)

        p_oDR = p_oDT.NewRow
        p_oDR("PreferenceName") = "AutoResetInterval"
        p_oDR("PreferenceValue") = "1800000"
        p_oDT.Rows.Add(p_oDR)

        p_oDR = p_oDT.NewRow
        p_oDR("PreferenceName") = "ToolBarRefreshSpeed"
        p_oDR("PreferenceValue") = "750"
        p_oDT.Rows.Add(p_oDR)

        p_oDR = p_oDT.NewRow
        p_oDR("PreferenceName") = "ToolBarVisible"
        p_oDR("PreferenceValue") = "TRUE"
        p_oDT.Rows.Add(p_oDR)

        p_oDR = p_oDT.NewRow
        p_oDR("PreferenceName") = "ToolBarClickEvent"
        p_oDR("PreferenceValue") = "ABOUT"
        p_oDT.Rows.Add(p_oDR)

        p_oDR = p_oDT.NewRow
        p_oDR("PreferenceName") = "ToolBarDisplayStyle"
        p_oDR("PreferenceValue") = "Image And Text"
        p_oDT.Rows.Add(p_oDR)

        p_oDS.Tables.Add(p_oDT)
        p_oDS.WriteXml(AppConfigFilename, XmlWriteMode.WriteSchema)
        p_oDS.Tables.Remove(p_oDT)
        p_oDS.Dispose()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Public Function GetValue(ByVal AttributeName As String) As String
        Try
            Dim p_oDRAttribute As DataRow
            ' Names are trimmed before the key lookup. A missing name or a null value gives
            ' String.Empty, and Nothing follows only a caught exception.
            p_oDRAttribute = oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)
            If p_oDRAttribute Is Nothing Then
                Return String.Empty
            Else
                If p_oDRAttribute("PreferenceValue") Is DBNull.Value Then
                    Return String.Empty
                Else
                    Return CType(p_oDRAttribute("PreferenceValue"), String)
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "PreferencesDataSet:GetValue")
            Return Nothing
        End Try
    End Function
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Function SetValue(ByVal AttributeName As String, ByVal Value As String) As String
        Try
            ' Each call rewrites the whole file, even when the value is unchanged, and does not
            ' wait if the file is in use.
            With oDataSetConfig
                Dim p_oDRAttribute As DataRow
                p_oDRAttribute = .Tables(ConfigTableName).Rows.Find(AttributeName.Trim)
                If p_oDRAttribute Is Nothing Then
                    Dim p_odDR As DataRow = .Tables(ConfigTableName).NewRow
                    p_odDR("PreferenceName") = AttributeName.Trim
                    p_odDR("PreferenceValue") = Value
                    .Tables(0).Rows.Add(p_odDR)
                Else
                    p_oDRAttribute("PreferenceValue") = Value
                End If
                ' Saved without schema, so the next load relies on the constructor setting the key
                ' again.
                .WriteXml(AppConfigFilename)
            End With
        Catch ex As Exception
            ' A failed write is only logged, and the in-memory row keeps the new value.
            LogError.Write(ex, "PreferencesDataSet:SetValue")
        End Try
        ' Nothing is returned in every case, so the result cannot signal success.
        Return Nothing
    End Function
    ''' <summary>
    ''' Used by the constructor. DirectoryInfo.Exists gives False for a missing path and also for a
    ''' path that names a file rather than a folder.
    ''' </summary>
    Public Shared Function FolderExists(ByVal FolderPath As String) As Boolean
        Dim oDirectoryInfo = New IO.DirectoryInfo(FolderPath)
        Return oDirectoryInfo.Exists
    End Function
End Class
