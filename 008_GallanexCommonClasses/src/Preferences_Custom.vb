' Keeps custom-document preferences as name/value rows in one XML file. The file sits in a shared
' folder when that folder exists and in a per-user folder otherwise. The constructor sets both
' folders, writes a default file through CreateConfigXMlFile when none exists, and loads it into
' oDataSetConfig, which GetValue and SetValue then share. ConfigFilename picks the file again on
' every call, so the choice of folder is made at each read or write, not once. SharedPreferences
' is a Boolean view over one stored value.
Imports Gallanex.Common.Utilities

Public Class Preferences_Custom

    ''' ****************************************************************************************
    ''' <summary>
    ''' Preferences for Custom Documents
    ''' </summary>
    ''' ****************************************************************************************

#Region "Declarations"
    Private Const ConfigTableName As String = "ConfigDataSet"
    Private _PreferenceFolder As String = String.Empty
    Private _PreferenceFolderShared As String = String.Empty
    ''' <summary>
    ''' The in-memory copy of the config file. It holds a table only after one of the constructor's
    ''' reads has succeeded.
    ''' </summary>
    Private oDataSetConfig As New DataSet
#End Region

#Region "Properties"
    Public Property SharedPreferences() As Boolean
        Get
            ' Only the stored text TRUE gives True. A missing row, which GetValue returns as
            ' empty, or any other text gives False.
            Return IIf(GetValue("SharedPreferences") = "TRUE", True, False)
        End Get
        Set(ByVal Value As Boolean)
            ' Each set goes through SetValue, so a changed value is written to the file at once.
            SetValue("SharedPreferences", IIf(Value = True, "TRUE", "FALSE"))
        End Set
    End Property
    ''' -------------------------------------------------------------------------
    ''' <summary>
    ''' The folder where preference files are stored
    ''' </summary>
    ''' -------------------------------------------------------------------------
    Public Property PreferenceFolder() As String
        Get
            ' Adds the trailing backslash on read and stores it, so ConfigFilename can append a
            ' bare file name.
            If Not _PreferenceFolder.EndsWith("\") Then _PreferenceFolder += "\"
            Return _PreferenceFolder
        End Get
        Set(ByVal Value As String)
            _PreferenceFolder = Value
            Try
                ' The folder is created when set. A failure is logged and not raised, so the
                ' constructor carries on even if the folder was not made.
                If Not Computer.FolderExists(_PreferenceFolder) Then IO.Directory.CreateDirectory(_PreferenceFolder)
            Catch ex As Exception
                LogError.Write(ex, "set_PreferenceFolder")
            End Try
        End Set
    End Property
    ''' -------------------------------------------------------------------------
    ''' <summary>
    ''' The folder where preference files are stored (shared)
    ''' </summary>
    ''' -------------------------------------------------------------------------
    Public Property PreferenceFolderShared() As String
        Get
            ' An empty shared folder stays empty rather than becoming a lone backslash.
            If _PreferenceFolderShared <> String.Empty Then
                If Not _PreferenceFolderShared.EndsWith("\") Then _PreferenceFolderShared += "\"
            End If
            Return _PreferenceFolderShared
        End Get
        Set(ByVal Value As String)
            _PreferenceFolderShared = Value
        End Set
    End Property
    ''' -------------------------------------------------------------------------
    ''' <summary>
    ''' Returns a proper Config filename to use
    ''' </summary>
    ''' -------------------------------------------------------------------------
    Public ReadOnly Property ConfigFilename() As String
        Get
            ' Reads the field directly, so it relies on the trailing backslash already stored by a
            ' read of PreferenceFolderShared. Given C:\Prefs, the constructor's folder check
            ' stores C:\Prefs\ and this returns C:\Prefs\Custom.ConfigV5.xml. When no shared
            ' folder was given, the per-user folder is used.
            If IO.Directory.Exists(_PreferenceFolderShared) Then
                Return _PreferenceFolderShared & "Custom.ConfigV5.xml"
            Else
                Return PreferenceFolder & "Custom.ConfigV5.xml"
            End If
        End Get
    End Property

#End Region

#Region "Constructors"
    ''' -------------------------------------------------------------------------
    ''' <summary>
    ''' Custom document preferences
    ''' </summary>
    ''' -------------------------------------------------------------------------

    Public Sub New(ByVal sPreferenceFolder As String, ByVal sPreferenceFolderShared As String)
        Try

            ' Set first so that ConfigFilename always has a fallback folder.
            Me.PreferenceFolder = sPreferenceFolder
            'Set up defaults if necessary
            If (sPreferenceFolderShared <> String.Empty) Then
                Me.PreferenceFolderShared = sPreferenceFolderShared
                ' Reading the property here also stores its trailing backslash, which
                ' ConfigFilename depends on.
                If Not Computer.FolderExists(Me.PreferenceFolderShared) Then IO.Directory.CreateDirectory(Me.PreferenceFolderShared)
            End If
            'Does the file exist? Create it if it doesn't
            If (IO.File.Exists(ConfigFilename) = False) Then CreateConfigXMlFile()
            'Read the data in
            Try
                oDataSetConfig.ReadXml(ConfigFilename)
                ' The key is set after the read because Rows.Find needs it. Files rewritten by
                ' SetValue carry no schema that would restore it.
                oDataSetConfig.Tables(0).PrimaryKey = New DataColumn() {oDataSetConfig.Tables(0).Columns("PreferenceName")}
            Catch ex As Exception
                ' A failed read is not retried. The file is deleted and rebuilt at once, so every
                ' stored value is lost, and a failure during the rebuild goes to the outer
                ' handler, which only logs it.
                IO.File.Delete(ConfigFilename)
                CreateConfigXMlFile()
                oDataSetConfig.Reset()
                oDataSetConfig.ReadXml(ConfigFilename)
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
        ' Builds the defaults in a separate data set, so the loaded values are untouched. The
        ' default file holds just the MasterSwitch row.
        Dim oDataSet As New DataSet
        Dim oColumn As DataColumn
        Dim oRow As DataRow

        Dim oDataTable As New DataTable(ConfigTableName)
        oColumn = oDataTable.Columns.Add("id", Type.GetType("System.Int32"))
        oColumn.AutoIncrement = True
        oDataTable.Columns.Add("PreferenceName", Type.GetType("System.String"))
        oDataTable.Columns.Add("PreferenceValue", Type.GetType("System.String"))
        oDataTable.PrimaryKey = New DataColumn() {oDataTable.Columns("PreferenceName")}
        'Default values
        oRow = oDataTable.NewRow
        oRow("PreferenceName") = "MasterSwitch"
        oRow("PreferenceValue") = "TRUE"
        oDataTable.Rows.Add(oRow)

        'Save
        oDataSet.Tables.Add(oDataTable)
        ' Written with its schema, so the first read restores typed columns and the key.
        ' SetValue's later writes leave the schema out.
        oDataSet.WriteXml(ConfigFilename, XmlWriteMode.WriteSchema)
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
                ' A missing name and a null value both come back empty; only an exception gives
                ' Nothing.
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
            ' bDirty is declared inside the Try, so the handler below cannot see it and retries
            ' the write after any failure.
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
                ' Only a real change marks the copy dirty. Setting an unchanged value returns it
                ' without writing.
                If oRowFind("PreferenceValue") Is DBNull.Value OrElse Not oRowFind("PreferenceValue") = Value Then
                    oRowFind("PreferenceValue") = Value
                    bDirty = True
                End If
            End If
            If bDirty Then
                Dim iCounter As Integer = 0
                ' Polls every 100 ms while Computer.FileInUse reports the file and stops after 51
                ' passes, about 5.1 s, then writes anyway.
                While Computer.FileInUse(ConfigFilename)
                    System.Threading.Thread.Sleep(100)
                    iCounter = iCounter + 1
                    If iCounter > 50 Then Exit While
                End While
                ' Rewrites the whole file without schema. Other instances keep the copies they
                ' loaded earlier.
                oDataSetConfig.WriteXml(ConfigFilename)
            End If
            Return Value
        Catch oErr As Exception
            LogError.Write(oErr, "PreferencesDataSet:SetValue")
            ' After any failure, waits 3 s and retries the write once. The caller gets Nothing
            ' either way.
            System.Threading.Thread.Sleep(3000)
            Try
                oDataSetConfig.WriteXml(ConfigFilename)

            Catch oErr2 As Exception
                LogError.Write(oErr2, "PreferencesDataSet:SetValue")
                Return Nothing
            End Try
            Return Nothing
        End Try
    End Function

#End Region

End Class
